''' <summary>
''' Tests frmLengowCmd's buttons and frmDetail.Livraison on orders written by Order. Each order is a
''' shop 48 ticket selling one article 1001, with an MS_TicketCmdInfo row at the given status, and
''' its stock already taken. Visualise searches, ticks rows by cmdId, clicks one button and collects
''' the dialogs through Answering, while Field reads a column back with SQL. A server started when
''' the test class is built serves a copy of the orders file for this test. The refund and shipping
''' tests read that file, and Dispose stops the server.
''' </summary>
Public Class DeliveryTests
    Inherits TestShop
    Implements IDisposable

    Private ReadOnly ordersFile As String
    ''' <summary>
    ''' This initialiser runs after TestShop's constructor has created dbFile. StartLengow fills
    ''' ordersFile through its ByRef parameter, so the orders file is named after this test's
    ''' database.
    ''' </summary>
    Private ReadOnly server As LengowServer.cLengowServer = StartLengow(ordersFile)

    ''' <summary>
    ''' An order recorded on 2 December 2026, selling one article 1001.
    ''' </summary>
    Private Sub Order(ByVal cmdId As String, ByVal status As Integer)
        Using dc = NewContext()
            Dim t As New Ticket With {.Caisse = New Caisse With {.idMag = 48, .date = #12/2/2026#}, .heure = Now, .montant = 49.9D}
            dc.TicketLignes.InsertOnSubmit(New TicketLigne With {.Ticket = t, .idArticle = 1001, .quantite = 1})
            ' The marketplace comes from the prefix: PM-2002 gets 2, while AMZ-1001 and CD-3003
            ' get 1.
            dc.MS_TicketCmdInfos.InsertOnSubmit(New MS_TicketCmdInfo With {.Ticket = t, .cmdId = cmdId, .marketplace = If(cmdId.StartsWith("PM"), 2, 1), .status = status, .idFlux = "2955"})
            dc.SubmitChanges()
            ' Taking the stock here means a later cancel has a unit to put back. Two orders take
            ' 1001 in shop 48 from 5 down to 3.
            dc.UpdateStockFromTicket(t.id, False, 0)
        End Using
    End Sub

    Private Function Field(ByVal cmdId As String, Optional ByVal column As String = "status") As Object
        ' The column and cmdId are formatted into the SQL text. ExecuteScalar returns the first
        ' row's value, or Nothing when no row matches.
        Return Scalar(String.Format("SELECT {0} FROM MS_TicketCmdInfo WHERE cmdId = '{1}'", column, cmdId))
    End Function

    ''' <summary>
    ''' Opens Visualisation on December 2026, searches, ticks the given orders and clicks a button;
    ''' returns the dialogs that it showed.
    ''' </summary>
    Private Function Visualise(ByVal toDeliver As Boolean, ByVal ticked As String(), ByVal button As Func(Of frmLengowCmd, Control), Optional ByRef listed As Integer = 0) As List(Of String)
        Using frm As New frmLengowCmd
            frm.Show()
            frm.ucDatesN.StartDate(#12/1/2026#)
            frm.ucDatesN.EndDate(#12/31/2026#)
            frm.chkToDeliver.Checked = toDeliver
            Click(frm.btSearch)
            ' This is the inclusive count of data rows, so an empty result gives 0 only when
            ' lastDataRow is one below firstDataRow.
            listed = frm.lastDataRow - frm.firstDataRow + 1
            For r As Integer = frm.firstDataRow To frm.lastDataRow
                ' Every listed row is assigned, so any row whose cmdId is not in ticked is left
                ' unticked.
                frm.fgResult(r, frmLengowCmd.colDef.selection) = ticked.Contains(CStr(frm.fgResult(r, frmLengowCmd.colDef.cmdId)))
            Next
            ' With no button, only the search runs and no dialogs are collected.
            If button Is Nothing Then Return Nothing
            ' The click runs inside Answering so that the modal dialogs it opens are closed by the
            ' timer instead of blocking the test.
            Return Answering(Sub() Click(button(frm)))
        End Using
    End Function

    <Fact>
    Public Sub Preparation_lists_the_orders_to_deliver_and_moves_them_to_6()
        Order("AMZ-1001", 3)
        Order("PM-2002", 3)
        Order("CD-3003", 7)
        Dim listed As Integer
        ' Without chkToDeliver, all three orders are listed whatever their status.
        Visualise(False, {}, Nothing, listed)
        Assert.Equal(3, listed)
        Dim folder As String = IO.Path.Combine(Application.StartupPath, "Lengow")
        ' With the output folder gone, preparation throws, and the check after it shows both
        ' orders stay at status 3.
        IO.Directory.Delete(folder, True)
        Assert.ThrowsAny(Of Exception)(Function() Visualise(True, {}, Function(f) f.btPrepareShip))
        IO.Directory.CreateDirectory(folder)
        Assert.Equal({3L, 3L}, {Field("AMZ-1001"), Field("PM-2002")})
        ' With chkToDeliver ticked, only the two status 3 orders are listed, and CD-3003 at 7 is
        ' left out.
        Visualise(True, {}, Function(f) f.btPrepareShip, listed)
        Assert.Equal(2, listed)

        Dim file As String = IO.Directory.GetFiles(IO.Path.Combine(Application.StartupPath, "Lengow"), "DeliverLengow_*.txt").Max()
        Dim text As String = IO.File.ReadAllText(file)
        Assert.Contains("Commande AMZ-1001", text)
        Assert.Contains("1 pièce(s):  Robe Lina / Rouge / S. (code 1001)", text)
        Assert.DoesNotContain("CD-3003", text)
        Assert.Equal({6L, 6L, 7L}, {Field("AMZ-1001"), Field("PM-2002"), Field("CD-3003")})
        ' Once moved to 6, nothing remains to deliver.
        Visualise(True, {}, Nothing, listed)
        Assert.Equal(0, listed)
    End Sub

    <Fact>
    Public Sub Annuler_vte_cancels_the_ticked_orders_prepared_for_delivery()
        Order("AMZ-1001", 6)
        Order("PM-2002", 3)
        Dim idTicket As String = Field("AMZ-1001", "idTicket").ToString
        ' Setting optionTicket to 4 lets the check after the cancel show that the cancel sets it
        ' to 6.
        Scalar("UPDATE Ticket SET optionTicket = 4 WHERE id = " & idTicket)
        ' The trigger aborts every StockMag update, so the stock step of the cancel fails. Status
        ' 6, optionTicket 4 and stock 3 then show that nothing was changed.
        Scalar("CREATE TRIGGER stock_refused BEFORE UPDATE ON StockMag BEGIN SELECT RAISE(ABORT, 'stock refusé'); END")
        Dim refused = Visualise(False, {"AMZ-1001"}, Function(f) f.btCancelShip).Single()
        Assert.Contains("Les stocks ne sont pas à jour pour la commande AMZ-1001", refused)
        Assert.Equal({6L, 4L, 3L}, {Field("AMZ-1001"), Scalar("SELECT optionTicket FROM Ticket WHERE id = " & idTicket), Stock(48, 1001)})
        Scalar("DROP TRIGGER stock_refused")

        ' PM-2002 is refused at status 3, while AMZ-1001 is cancelled and its one unit returned,
        ' raising stock from 3 to 4.
        Dim report = Visualise(False, {"AMZ-1001", "PM-2002"}, Function(f) f.btCancelShip).Single()
        Assert.Contains("La commande PM-2002 a le status 3 et ne peut pas être annulée", report)
        Assert.Equal({CLng(defs.StatusEnum.DeliveryCanceled), 3L}, {Field("AMZ-1001"), Field("PM-2002")})
        Assert.Equal(6L, Scalar("SELECT optionTicket FROM Ticket WHERE id = " & idTicket))
        Assert.Equal(4L, Stock(48, 1001))
    End Sub

    <Fact>
    Public Sub Remboursement_sends_a_refund_for_the_ticked_shipped_orders()
        Order("AMZ-1001", 7)
        Order("PM-2002", 6)
        Order("AMZ-7007", 7)
        ' Of the three ticked orders, AMZ-1001 at 7 is refunded and moves to 11, PM-2002 at 6 is
        ' refused, and AMZ-7007 fails at the server and keeps 7.
        Dim report = Visualise(False, {"AMZ-1001", "PM-2002", "AMZ-7007"}, Function(f) f.btRemb).Single()
        Assert.Contains("commande AMZ-1001: refund AMZ-1001: refunded", report)
        Assert.Contains("La commande PM-2002 a le statut 6 et ne peut être remboursée", report)
        Assert.Contains("Erreur de mise à jour du statut Lengow de la commande AMZ-7007", report)
        Assert.Equal({11L, 6L, 7L}, {Field("AMZ-1001"), Field("PM-2002"), Field("AMZ-7007")})
        Assert.Equal("refunded", XDocument.Load(ordersFile).Descendants("commande").First().Element("status").Value)
    End Sub

    <Fact>
    Public Sub Effacer_deletes_only_the_ticked_orders_whose_ticket_is_gone()
        Order("AMZ-1001", 3)
        Order("PM-2002", 3)
        ' Only AMZ-1001's ticket is removed, so PM-2002 still has its ticket when both are ticked
        ' for deletion.
        Scalar("DELETE FROM Ticket WHERE id = " & Field("AMZ-1001", "idTicket").ToString)
        Dim report = Visualise(False, {"AMZ-1001", "PM-2002"}, Function(f) f.btDelete).Single()
        Assert.Contains("Erreur d'effacement de la commande PM-2002", report)
        Assert.Equal({0L, 1L}, {Scalar("SELECT COUNT(*) FROM MS_TicketCmdInfo WHERE cmdId = 'AMZ-1001'"), Scalar("SELECT COUNT(*) FROM MS_TicketCmdInfo WHERE cmdId = 'PM-2002'")})
    End Sub

    <Fact>
    Public Sub Confirmation_livraison_ships_the_orders_of_the_file()
        Order("AMZ-1001", 6)
        Dim file As String = IO.Path.ChangeExtension(dbFile, ".txt")
        ' Each line holds a cmdId and a tracking number. XX-9 has no order in the database, and
        ' the last line has both fields empty.
        IO.File.WriteAllLines(file, {"AMZ-1001;COLIS-42", "XX-9;COLIS-43", ";"})
        ' Answering types the file name into the file dialog and returns the text of the one
        ' report dialog it closes.
        Dim report = Answering(AddressOf frmDetail.Livraison, fileName:=file).Single()
        Assert.Contains("Commande non trouvée dans la base XX-9", report)
        ' AMZ-1001 goes from 6 to 7 and stores its tracking number, and the server's copy of the
        ' order shows the same.
        Assert.Equal({7L, "COLIS-42"}, {Field("AMZ-1001"), Field("AMZ-1001", "tracking")})
        Dim amz = XDocument.Load(ordersFile).Descendants("commande").First()
        Assert.Equal({"shipped", "COLIS-42"}, {amz.Element("status").Value, amz.Element("tracking").Value})
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        server.Stop()
    End Sub
End Class
