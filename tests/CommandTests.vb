''' <summary>
''' Checks the Lengow module against a server started by StartLengow and the helpers inherited from
''' TestShop. The reception test runs the same period's reception three times on one orders file and
''' one database, so each pass sees what the one before left. The first pass records the new orders.
''' The second must find nothing more to do. The third must follow a cancel written into the file.
''' The other tests call cStatusMgr.GetStatus, defs.GetMarketInfo and cOperations.CancelCmd
''' directly, the last on a ticket the test inserts itself.
''' </summary>
Public Class CommandTests
    Inherits TestShop

    ''' <summary>
    ''' Reads the status straight from the orders file; Single throws when the id is missing or
    ''' appears twice, so a wrong id fails the test instead of comparing against Nothing.
    ''' </summary>
    Private Shared Function Status(ByVal ordersFile As String, ByVal cmdId As String) As String
        Return XDocument.Load(ordersFile).Descendants("commande").Single(Function(c) c.Element("com_refid").Value = cmdId).Element("status").Value
    End Function

    <Fact>
    Public Sub Reception_records_the_new_orders_and_follows_their_statuses()
        Dim ordersFile As String = Nothing
        Dim server = StartLengow(ordersFile)
        Try
            ' A lambda, so the same reception over the same period can be repeated; Single fails
            ' unless Answering yields exactly one string, which is taken as the report.
            Dim receive = Function() Answering(Sub() extLengow.cCommand.Process(#12/1/2026#, #12/3/2026#)).Single()
            Dim report As String = receive()
            Assert.Contains("Réception de 5 commandes", report)
            Assert.Contains("Marketplace inconnu: zalando", report)
            Assert.Contains("Statut marketplace non pris en charge: lost", report)
            Assert.Contains("Rejetée! Stocks insuffisants. Article 1002", report)
            Assert.Contains("2 commandes traitées", report)
            ' The status written back into the file shows the action each order received: two
            ' accepts and one refuse.
            Assert.Equal({"accepted", "accepted", "refused"}, {Status(ordersFile, "AMZ-1001"), Status(ordersFile, "PM-2002"), Status(ordersFile, "CD-3003")})
            ' Rows are ordered by cmdId, so "3 2" means AMZ-1001 holds LivraisonProgramme (3) and
            ' PM-2002 holds CmdLivrEnAttente (2), and only these two orders got a row.
            Assert.Equal("3 2", Scalar("SELECT group_concat(status, ' ') FROM (SELECT status FROM MS_TicketCmdInfo ORDER BY cmdId)"))
            Dim amz As String = "(SELECT idTicket FROM MS_TicketCmdInfo WHERE cmdId = 'AMZ-1001')"
            Assert.Equal("1001x1 26759x1", Scalar("SELECT group_concat(idArticle || 'x' || quantite, ' ') FROM TicketLigne WHERE idTicket = " & amz))
            Assert.Equal(54.8, Scalar("SELECT montant FROM TicketReglement WHERE idTicket = " & amz))
            Assert.Equal({4L, 0L}, {Stock(48, 1001), Stock(48, 1003)})
            Assert.NotEmpty(IO.Directory.GetFiles(IO.Path.Combine(Application.StartupPath, "Lengow"), "Commandes_*.log"))

            ' The second pass must create nothing: there are still 2 tickets, and PM-2002 keeps
            ' status 3.
            Assert.Contains("0 commandes traitées", receive())
            Assert.Equal(2L, Scalar("SELECT COUNT(*) FROM Ticket"))
            Assert.Equal(3L, Scalar("SELECT status FROM MS_TicketCmdInfo WHERE cmdId = 'PM-2002'"))

            ' The ticket is set to optionTicket 4 before the cancel; after reception it must be 6,
            ' and the stock of article 1001 goes back from 4 to 5.
            Scalar("UPDATE Ticket SET optionTicket = 4 WHERE id = " & amz)
            Dim doc = XDocument.Load(ordersFile)
            ' First() takes the first commande in file order, which the checks below assume is
            ' AMZ-1001.
            doc.Descendants("commande").First().SetElementValue("status", "canceled")
            doc.Save(ordersFile)
            Assert.Contains("Commande annulée", receive())
            Assert.Equal(6L, Scalar("SELECT optionTicket FROM Ticket WHERE id = " & amz))
            Assert.Equal(5L, Stock(48, 1001))
        Finally
            ' In Finally, so a failed assertion does not leave the server running.
            server.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub Marketplace_statuses_are_read_per_marketplace()
        ' PriceMinister reads "new" as a new sale. Amazon does not, and "new" is not in the shared
        ' table. eBay has no case in GetStatus, so any status gives InvalidMarketId.
        Assert.Equal(defs.StatusEnum.WaitingShipping, cStatusMgr.GetStatus("new", defs.MarketEnum.PriceMinister))
        Assert.Equal(defs.StatusEnum.InvalidMarketStatus, cStatusMgr.GetStatus("new", defs.MarketEnum.Amazon))
        Assert.Equal(defs.StatusEnum.InvalidMarketId, cStatusMgr.GetStatus("new", defs.MarketEnum.eBay))
        Assert.Null(defs.GetMarketInfo("zalando"))
    End Sub

    <Fact>
    Public Sub A_cancel_is_refused_for_an_unknown_or_cancelled_order()
        Dim msg As String = ""
        Assert.False(cOperations.CancelCmd("XX-0", "canceled", msg))
        Assert.Equal("Commande non trouvée dans le système", msg)

        Using dc = NewContext()
            ' optionTicket 2 equals cTicketBase.FDOC_ANNULE and status 8 is Canceled, so this
            ' order already looks cancelled.
            Dim t As New Ticket With {.Caisse = New Caisse With {.idMag = 48, .date = Today}, .heure = Now, .optionTicket = 2}
            dc.MS_TicketCmdInfos.InsertOnSubmit(New MS_TicketCmdInfo With {.Ticket = t, .cmdId = "AMZ-9", .marketplace = 1, .status = 8})
            dc.SubmitChanges()
        End Using
        Assert.False(cOperations.CancelCmd("AMZ-9", "canceled", msg))
        Assert.Equal("Le ticket est déjà annulé dans le système", msg)
    End Sub
End Class
