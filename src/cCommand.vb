' Imports Lengow orders for a date range and records each new one as a sales ticket, then sends
' the resulting statuses back to the marketplaces. Process downloads the order XML, keeps a copy
' of it, and walks each commande element. For each order it maps the marketplace status to an
' internal status, then either updates or cancels an order that is already known, or, for a new
' order waiting for shipping, builds a Caisse, Ticket, lines, payment and MS_TicketCmdInfo in one
' data context. Ids of tickets saved in this run are collected, and after the loop their stored
' status is pushed through cStatusMgr. Every step writes a line to a message form, which is shown
' and then saved as a log file.
Imports Syvoza
Imports Syvoza.slConnect
Imports extLengowProcess

Public Class cCommand
    Public Shared Sub Process(ByVal startDate As Date, ByVal endDate As Date)
        ' msg is shared by every cOperations and cStatusMgr call below and is read right after
        ' each one; it is never reset between orders.
        Dim msg As String = ""

        ' Builds the feed URL from LengowUrl, both dates in yyyy-MM-dd form, the fixed value 2955
        ' and the orders/commands path. Only the date part of startDate and endDate reaches the
        ' URL.
        Dim jalvizoUrl As String = String.Format(LengowUrl & "/{0:yyyy-MM-dd}/{1:yyyy-MM-dd}/{2}/orders/commands/", _
                                             startDate, endDate, 2955)
        ' The form collects every report line for the whole run and is shown only once, after all
        ' orders and status updates are done.
        Dim frm As New Syvoza.slTools.frmExtendedMessage
        frm.Title = "Compte rendu de réception de commande"

        'Load XML doc from web site
        Dim doc As XDocument
        ' Fetches the feed over HTTP; a network or XML error is not caught here, so it ends
        ' Process before the form is shown or a log is written.
        doc = XDocument.Load(jalvizoUrl)
        ' Overwrites the same copy on each run, and fails if the Lengow folder is missing under
        ' the startup path.
        doc.Save(Application.StartupPath & "\Lengow\ElveTroCmd.xml")

        'No of cmd received
        Dim nb As Integer = _
            (From e In doc.Descendants("countCommandes") Select e.Value).First
        ' nb comes from the first countCommandes element; First throws if the feed has none, and
        ' nb is only displayed, never used to bound the loop.
        frm.AddLineFormat(slTools.frmExtendedMessage.MessageLevel.Success, "--- {0:f} ---", Now)
        frm.AddLineFormat(slTools.frmExtendedMessage.MessageLevel.Success, "--- Réception de {0} commandes ---", nb)
        frm.AddLine()

        'Decode orders
        Dim ticketList As New List(Of Integer)

        ' A single data context serves every order, so each SubmitChanges below also sends any
        ' pending changes left over from an earlier order that failed.
        Using bd As New dcLengowDataContext(gDBConfigMgr.cxString)
            ' Each commande is handled alone; Continue For skips to the next order without
            ' touching the database.
            For Each ele In doc.Descendants("commandes").Elements("commande")
                ' Any exception for one order is logged as critical and the loop goes on. A Caisse
                ' already submitted for that order stays in the database.
                Try
                    ' The purchase date is converted from text with the current culture, and the
                    ' same value is used for the report, the Caisse lookup and the ticket time.
                    Dim dateAchat As Date = ele.Elements("com_purchase_date").Value
                    frm.AddLineFormat(slTools.frmExtendedMessage.MessageLevel.Success,
                                      "Commande {0} de {1} du {2:dd/MM/yyyy}, Montant: {3:c} ({4})",
                                      ele.Elements("com_refid").Value,
                                      ele.Elements("marketplace").Value,
                                      dateAchat,
                                      GetDec(ele.Elements("com_montant_commande").Value),
                                      ele.Elements("status").Value)

                    'Get current status
                    Dim mktInfo As cMarketInfo = GetMarketInfo(ele.Elements("marketplace").Value)
                    ' An unknown marketplace name stops the order before any status lookup.
                    If mktInfo Is Nothing Then
                        frm.AddLineFormat(slTools.frmExtendedMessage.MessageLevel.Error,
                                          "   Erreur: Marketplace inconnu: {0}", ele.Elements("marketplace").Value)
                        Continue For
                    End If

                    ' intStatus is what the marketplace says; newStatus starts equal to it and is
                    ' changed only in the WaitingShipping branch and on stock rejection.
                    Dim intStatus As StatusEnum = cStatusMgr.GetStatus(ele.Elements("status").Value, mktInfo.marketId)
                    Dim newStatus As StatusEnum = intStatus
                    Dim currStatus As StatusEnum
                    ' InvalidMarketStatus is used as a marker meaning no MS_TicketCmdInfo row
                    ' exists yet for this com_refid, so the order has never been imported.
                    If bd.MS_TicketCmdInfos.Any(Function(f) f.cmdId = ele.Elements("com_refid").Value) Then
                        currStatus = CType(bd.MS_TicketCmdInfos.FirstOrDefault(Function(f) f.cmdId = ele.Elements("com_refid").Value).status, StatusEnum)
                    Else
                        currStatus = StatusEnum.InvalidMarketStatus
                    End If

                    Select Case intStatus
                        Case StatusEnum.InvalidMarketId
                            frm.AddLineFormat(slTools.frmExtendedMessage.MessageLevel.Error, "   Erreur: Marketplace non pris en charge: {0}", mktInfo.marketName)
                            Continue For
                        Case StatusEnum.InvalidMarketStatus
                            frm.AddLineFormat(slTools.frmExtendedMessage.MessageLevel.Error, "   Erreur: Statut marketplace non pris en charge: {0}", ele.Elements("status").Value)
                            Continue For
                        ' An order that is currently CmdLivrEnAttente or LivraisonProgramme is set
                        ' to LivraisonProgramme. Any other current status, including no row at
                        ' all, is left unchanged and nothing is logged.
                        Case StatusEnum.Delivery
                            'La commande a été réellement expédiée, MàJ du statut interne
                            If currStatus = StatusEnum.CmdLivrEnAttente OrElse
                               currStatus = StatusEnum.LivraisonProgramme Then
                                If Not cStatusMgr.ChangeInternalStatus(ele.Elements("com_refid").Value, StatusEnum.LivraisonProgramme, ele.Elements("status").Value) Then
                                    frm.AddLineFormat(slTools.frmExtendedMessage.MessageLevel.Error,
                                                      "   Erreur: Commande non trouvée pour demande de livraison: {0}",
                                                      ele.Elements("com_refid").Value)
                                End If
                            End If
                            Continue For
                        Case StatusEnum.InFutureDelivery
                            ' The return value is not checked here, so an order that is not found
                            ' produces no report line, unlike the ChangeStatusOnly branch.
                            cStatusMgr.ChangeInternalStatus(ele.Elements("com_refid").Value, StatusEnum.ChangeStatusOnly, ele.Elements("status").Value)
                            Continue For
                        Case StatusEnum.ChangeStatusOnly
                            frm.AddLineFormat("   Aucune action à effectuer ({0})", ele.Elements("status").Value)
                            If Not cStatusMgr.ChangeInternalStatus(ele.Elements("com_refid").Value, StatusEnum.ChangeStatusOnly, ele.Elements("status").Value) Then
                                frm.AddLineFormat(slTools.frmExtendedMessage.MessageLevel.Error, "   Erreur: Commande non trouvée pour changement de statut: {0}", ele.Elements("com_refid").Value)
                            End If
                            Continue For
                        Case StatusEnum.Canceled
                            'Commande annulée
                            If cOperations.CancelCmd(ele.Elements("com_refid").Value, ele.Elements("status").Value, msg) Then
                                frm.AddLineFormat("   " & msg)
                            Else
                                frm.AddLineFormat(slTools.frmExtendedMessage.MessageLevel.Error, "   {0}", msg)
                            End If
                            Continue For
                        ' Only WaitingShipping falls through to ticket creation, and only when no
                        ' row exists yet, so an order seen in an earlier run is not imported
                        ' twice.
                        Case StatusEnum.WaitingShipping
                            If currStatus <> StatusEnum.InvalidMarketStatus Then
                                Continue For
                            End If
                            ' For example, a new PriceMinister or Rakuten order is stored as
                            ' CmdLivrEnAttente, while the same status from any other marketplace
                            ' is stored as LivraisonProgramme.
                            If mktInfo.marketId = MarketEnum.PriceMinister OrElse mktInfo.marketId = MarketEnum.Rakuten Then
                                newStatus = StatusEnum.CmdLivrEnAttente
                            Else
                                newStatus = StatusEnum.LivraisonProgramme
                            End If
                        Case Else
                            frm.AddLineFormat(slTools.frmExtendedMessage.MessageLevel.Error, "   Erreur: Statut interne non reconnu: {0}", intStatus)
                            Continue For
                    End Select

                    'Override caisse, id mag, date
                    Dim caisseJour As Caisse = bd.Caisse.FirstOrDefault(Function(c) c.idMag = 48 And
                                                                              c.date = dateAchat)
                    ' The Caisse for store 48 and this purchase date is created and saved at once,
                    ' before any stock check, so it remains even if the order is then rejected.
                    If caisseJour Is Nothing Then
                        caisseJour = New Caisse With {.idMag = 48, .date = dateAchat}
                        bd.Caisse.InsertOnSubmit(caisseJour)
                        bd.SubmitChanges()
                    End If

                    'Create ticket
                    Dim newTicket As New Ticket With {
                        .Caisse = caisseJour,
                        .heure = dateAchat.Date.Add(CDate(ele.Elements("com_purchase_heure").Value).TimeOfDay),
                        .montant = GetDec(ele.Elements("com_montant_commande").Value),
                        .idVendeur = 0,
                        .optionTicket = 0,
                        .idFidel = 0,
                        .nomClient = ele.Elements("com_fact_nom").Value
                    }

                    'Create ticket article lines
                    Dim lignes As New List(Of TicketLigne)
                    ' Lines are built in feed order. The first product short of stock stops the
                    ' loop, and lines added before it are discarded with the ticket.
                    For Each prod In ele.Elements("panier").Elements("produits").Elements("produit")
                        Dim idArticle As Long = prod.Elements("id").Value
                        ' First throws when store 48 has no stock row for the article, which sends
                        ' the order to the outer Catch.
                        Dim stock As StockMag = bd.StockMags.First(Function(s) s.idMag = 48 And
                                                                               s.idArt = idArticle)
                        ' For example, a stock quantite of 2 against a qt of 3 rejects the whole
                        ' order and asks the marketplace to reject it through RejectCmd.
                        If stock.quantite < CInt(prod.Elements("qt").Value) Then
                            'ERREUR: Stocks insuffisants, commande rejetée
                            newStatus = StatusEnum.Rejetée
                            frm.AddLineFormat("   Rejetée! Stocks insuffisants. Article {0}, quantité {1}", idArticle, prod.Elements("qt").Value)
                            If cStatusMgr.RejectCmd(mktInfo, ele.Elements("idFlux").Value, ele.Elements("com_refid").Value, msg) Then
                                frm.AddLineFormat("   Mise à jour du statut Lengow de la commande {0}: {1}", ele.Elements("com_refid").Value, msg)
                            Else
                                frm.AddLineFormat(slTools.frmExtendedMessage.MessageLevel.Error, "   Erreur de mise à jour du statut (rejet) Lengow de la commande {0}: {1}", ele.Elements("com_refid").Value, msg)
                            End If
                            ' Leaves only the product loop; the shipping line is still built, but
                            ' the check on newStatus below then skips saving.
                            Exit For
                        End If
                        lignes.Add(New TicketLigne With {
                                   .Ticket = newTicket,
                                   .idArticle = idArticle,
                                   .quantite = CInt(prod.Elements("qt").Value),
                                   .pAchat = stock.prixAchatMoy,
                                   .pVente = GetDec(prod.Elements("prix").Value),
                                   .remise = 0,
                                   .idAncienArticle = 0})
                    Next

                    'Add shipping cost
                    Dim shipping As Decimal = GetDec(ele.Elements("com_shipping").Value)
                    ' Shipping is added as one extra line on article 26759 with a purchase price
                    ' of 0, so the line total includes it.
                    If shipping <> 0 Then
                        lignes.Add(New TicketLigne With _
                                   {.Ticket = newTicket, _
                                    .idArticle = 26759, _
                                    .quantite = 1, _
                                    .pAchat = 0, _
                                    .pVente = shipping, _
                                    .remise = 0, _
                                    .idAncienArticle = 0})
                    End If

                    ' A rejected order gets no ticket, payment, MS_TicketCmdInfo or stock update,
                    ' and it does not enter ticketList.
                    If newStatus = StatusEnum.Rejetée Then Continue For 'Commande rejetée: pas de réglement ni MàJ des stocks

                    'Save ticket
                    bd.Tickets.InsertOnSubmit(newTicket)
                    ' The ticket, its lines, a payment equal to the order amount and the order
                    ' info row are all queued, then sent together by the next SubmitChanges.
                    bd.TicketLignes.InsertAllOnSubmit(lignes)
                    'Ajouter reglement
                    bd.TicketReglements.InsertOnSubmit(New TicketReglement With _
                             {.Ticket = newTicket,
                              .idTypeRegl = 3,
                              .libelle = "VISA",
                              .montant = GetDec(ele.Elements("com_montant_commande").Value),
                              .montantDevise = 0})
                    'Ticket cmd info
                    bd.MS_TicketCmdInfos.InsertOnSubmit(New MS_TicketCmdInfo With
                        {.Ticket = newTicket,
                         .cmdId = ele.Elements("com_refid").Value,
                         .marketplace = CInt(mktInfo.marketId),
                         .status = CInt(newStatus),
                         .statusStr = ele.Elements("status").Value,
                         .idFlux = ele.Elements("idFlux").Value})
                    ' newTicket.id is read only after this call, because the generated key is set
                    ' on the object when the insert is submitted.
                    bd.SubmitChanges()
                    frm.AddLineFormat("   Vente enregistrée.")

                    ticketList.Add(newTicket.id)

                    ' The stock update has its own Try, so a failure there is logged as critical
                    ' but does not undo the ticket already saved or drop it from ticketList.
                    Try
                        'Update stock table
                        Dim res As Integer? = 0
                        bd.UpdateStockFromTicket(newTicket.id, False, res)
                    Catch ex As Exception
                        frm.AddLineFormat(slTools.frmExtendedMessage.MessageLevel.Critical, _
                                          "   Erreur de mise à jour des stocks: {0}", ex.Message)
                    End Try
                Catch ex As Exception
                    ' ToString logs the full exception with its stack trace, not just the message
                    ' shown for the stock error.
                    frm.AddLineFormat(slTools.frmExtendedMessage.MessageLevel.Critical, "   Erreur d'ajout du ticket: {0}", ex.ToString)
                End Try
            Next

            frm.AddLine()
            frm.AddLine()
            frm.AddLineFormat(slTools.frmExtendedMessage.MessageLevel.Success, "--- Envoi des modifications de statuts a Lengow ---")
            ' The query is deferred, so it runs against the database both in the loop below and
            ' again in query.Count.
            Dim query = From t In bd.MS_TicketCmdInfos
                        Where ticketList.Contains(t.idTicket)

            For Each tkInfo In query
                ' Each saved order sends its stored status to its marketplace; failures are
                ' reported from msg and do not stop the loop.
                If cStatusMgr.ChangeMarketStatus(tkInfo, msg) Then
                    frm.AddLineFormat("   mise à jour du status de la commande {0}: OK", tkInfo.cmdId)
                Else
                    frm.AddLineFormat(slTools.frmExtendedMessage.MessageLevel.Error, "   Erreur de mise à jour du status de la commande {0}: {1}", tkInfo.cmdId, msg)
                End If
            Next

            frm.AddLine()
            ' The count is of tickets saved in this run, which can be less than nb when orders are
            ' skipped, rejected or fail.
            frm.AddLineFormat(slTools.frmExtendedMessage.MessageLevel.Success, "--- {0} commandes traitées ---", query.Count)
        End Using

        ' ShowDialog blocks until the user closes the form, so the log below is written only after
        ' that.
        frm.ShowDialog()

        ' The log name carries the current time to the second, so each run writes a new file in
        ' the Lengow folder.
        Dim logPath As String = String.Format(Application.StartupPath & "\Lengow\Commandes_{0:yyyyMMdd_HHmmss}.log", Now)
        My.Computer.FileSystem.WriteAllText(logPath, frm.GetMessage, False)

        frm.Dispose()
    End Sub

End Class
