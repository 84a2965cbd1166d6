' Lists marketplace orders stored against till tickets for a chosen period and lets the user act
' on the rows they tick. FillGrid loads each order into the grid, joined to its ticket when one
' exists, using the column layout set by myColList and the indexes named by colDef. Each of the
' four buttons calls one routine. That routine opens its own data context, works through the
' ticked rows or the period's orders, commits once with SubmitChanges and reports per order
' through an extended message window. The routines expect orders to move from to-deliver to
' prepared, then either to delivery cancelled or, from shipment confirmed, to refund requested.
Imports C1.Win.C1FlexGrid
Imports extLengowProcess
Imports Syvoza.slCommun
Imports Syvoza.slTools

''' <summary>
''' The action loops read the ticked rows between firstDataRow and lastDataRow, and they read each
''' row's order id from the cmdId column.
''' </summary>
Public Class frmLengowCmd
    Inherits Syvoza.slBaseGrid.frmBaseRech


    ''' <summary>
    ''' Column order must match colDef: 0 selection, 1 ticket id, 2 date, 3 status name, 4 market
    ''' status text, 5 marketplace, 6 order id, 7 amount.
    ''' </summary>
    Private myColList As New List(Of cGridColDesc)(New cGridColDesc() _
                            {New cGridColDesc("Sel", cGridColDesc.gridColType.boolean, 4),
                                New cGridColDesc("idTicket", cGridColDesc.gridColType.hidden, 1),
                                New cGridColDesc("Date", cGridColDesc.gridColType.C1date),
                                New cGridColDesc("Statut Syvoza", cGridColDesc.gridColType.twips),
                                New cGridColDesc("Statut Market", cGridColDesc.gridColType.twips),
                                New cGridColDesc("Marketplace", cGridColDesc.gridColType.twips),
                                New cGridColDesc("id cmd", cGridColDesc.gridColType.twips),
                                New cGridColDesc("Montant", cGridColDesc.gridColType.montant, 2)})

    ''' <summary>
    ''' Grid editing is turned on so the Sel checkboxes can be ticked, and the column list is handed
    ''' over as the grid layout.
    ''' </summary>
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.fgAllowEdit = True
        ColList = myColList

        ' Méthode d'autoredimentionnement
        Me.szDialog.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.Grid
    End Sub

    '==========================================================================================
    Enum colDef
        ''' <summary>
        ''' Members after id take consecutive values, so dateTicket is 2 and montant is 7, matching
        ''' their positions in myColList; lastCol, at 8, equals the column count.
        ''' </summary>
        selection = 0
        id = 1
        dateTicket
        status
        statusStr
        marketplace
        cmdId
        montant
        lastCol
    End Enum

    '==========================================================================================
    Protected Overrides Function FillGrid() As Integer
        BeginDatabaseSearch()


        EndDatabaseSearch()

        ' The grid is filled inside this context because the LINQ query only runs when enumerated,
        ' which needs the context still open.
        Using ctx As New dcLengowDataContext(extLengowProcess.defs.cxString)
            ' Both ends of the period are inclusive. An order whose ticket is gone is listed whatever
            ' the period, with no date nor amount, so that Effacer can reach it.
            Dim query = From ti In ctx.MS_TicketCmdInfos Group Join t In ctx.Tickets On ti.idTicket Equals t.id Into tickets = Group _
                        From t In tickets.DefaultIfEmpty() _
                        Where t Is Nothing OrElse (t.Caisse.date >= ucDatesN.StartDate And t.Caisse.date <= ucDatesN.EndDate) _
                        Select ti, t

            ' LivraisonProgramme is the same "to deliver" state that GenerateDeliveryOrder picks up.
            If chkToDeliver.Checked Then
                ' This filter also applies to orders with no ticket, so a ticketless order at that
                ' status still appears.
                query = From r In query
                        Where r.ti.status = extLengowProcess.defs.StatusEnum.LivraisonProgramme
            End If

            ' Rows are sorted by the stored marketplace number, not by the display name, so grid
            ' order follows the enum values.
            query = From f In query
                    Order By f.ti.marketplace

            ' The status column holds the internal status name and statusStr the raw market status
            ' string.
            For Each r In query
                Dim row As Row = fgResult.Rows.Add()
                row.Item(colDef.selection) = False
                row.Item(colDef.id) = r.ti.idTicket
                row.Item(colDef.cmdId) = r.ti.cmdId
                ' For an order with no ticket, r.t is Nothing and ?. yields Nothing, which leaves
                ' the date and the amount blank.
                row.Item(colDef.dateTicket) = r.t?.Caisse.date
                ' The marketplace is stored as a number, cast to MarketEnum and used to look up
                ' Markets for its display name.
                row.Item(colDef.marketplace) = extLengowProcess.defs.Markets(CType(r.ti.marketplace, extLengowProcess.defs.MarketEnum)).marketName
                row.Item(colDef.montant) = r.t?.montant
                row.Item(colDef.status) = (CType(r.ti.status, extLengowProcess.defs.StatusEnum)).ToString
                row.Item(colDef.statusStr) = r.ti.statusStr
            Next

            ' Count runs the filtered query again against the database rather than counting the
            ' grid rows added above.
            Return query.Count()
        End Using
    End Function
    '==========================================================================================
    Private Sub GenerateDeliveryOrder()
        ' Unlike FillGrid, this is an inner join, so orders with no ticket are never prepared;
        ' sorting by cmdId sets the order of the orders in the file.
        Using ctx As New dcLengowDataContext(extLengowProcess.defs.cxString)

            Dim query = From ti In ctx.MS_TicketCmdInfos Join t In ctx.Tickets On ti.idTicket Equals t.id
                        Where t.Caisse.date >= ucDatesN.StartDate And t.Caisse.date <= ucDatesN.EndDate _
                            And ti.status = extLengowProcess.defs.StatusEnum.LivraisonProgramme _
                        Order By ti.cmdId

            ' The message window serves only as a text buffer here: its lines become the file
            ' content, and it is never shown.
            Using msg As New frmExtendedMessage
                msg.AddLineFormat("{0:f}", Now)
                msg.AddLine("Commandes à préparer:", frmExtendedMessage.MessageLevel.Success)
                msg.AddLine()
                For Each cmd In query
                    msg.AddLineFormat("Commande " & cmd.ti.cmdId)
                    ' Ticket lines with no article are skipped. Each remaining line gives the
                    ' quantity, model, colour, size and article id.
                    For Each l In cmd.t.TicketLignes
                        If Not l.Article Is Nothing Then
                            msg.AddLineFormat("   {0} pièce(s):  {1} / {2} / {3}. (code {4})", l.quantite, l.Article.Model.nom, l.Article.couleur.nom, l.Article.Taille.nom, l.idArticle)
                        End If
                    Next
                    msg.AddLine()
                    msg.AddLine("--------------------------------------------------------", frmExtendedMessage.MessageLevel.Success)
                    msg.AddLine()
                    ' Each order is marked as soon as it has been written out, so exactly the
                    ' listed orders are the ones moved to LivraisonPreparee in the context.
                    cmd.ti.status = extLengowProcess.defs.StatusEnum.LivraisonPreparee
                Next

                ' The name embeds the current time in yyyyMMdd_HHmmss form, inside a Lengow folder
                ' under the application's startup path.
                Dim nf As String = String.Format(Application.StartupPath & "\Lengow\DeliverLengow_{0:yyyyMMdd_HHmmss}.txt", Now)
                msg.SaveMessageToFile(nf)

                ' Statuses are committed only once the file is written, so a failure saving the
                ' file leaves these orders at 3, to be prepared again.
                ctx.SubmitChanges()

                ' The confirmation gives the full path so the user can find the file to send.
                SyvozaMessage.Show("Le fichier " & nf & " est prêt à être envoyé.", "Préparation livraison")
            End Using
        End Using
    End Sub
    '==========================================================================================
    Private Sub CancelSelectedShipment()
        Using msg As New frmExtendedMessage

            ' This uses the shared configuration's connection string, not the extension's one used
            ' by FillGrid and GenerateDeliveryOrder.
            Using ctx As New dcLengowDataContext(Syvoza.slConnect.defs.gDBConfigMgr.cxString)

                ' Each ticked row's order is looked up again by its id, so the stored status
                ' decides what happens, not the one shown in the grid.
                For r As Integer = Me.firstDataRow To Me.lastDataRow
                    If CType(fgResult.Item(r, colDef.selection), Boolean) Then

                        Dim l_cmdId = CType(fgResult.Item(r, colDef.cmdId), String)
                        Dim f = ctx.MS_TicketCmdInfos.FirstOrDefault(Function(ti) ti.cmdId = l_cmdId)

                        ' Only prepared orders can be cancelled. Others get a failure line and are
                        ' left unchanged.
                        If f.status = extLengowProcess.defs.StatusEnum.LivraisonPreparee Then
                            ' The internal status is changed through cStatusMgr rather than on f;
                            ' a False result skips the ticket and stock steps for this order.
                            If cStatusMgr.ChangeInternalStatus(l_cmdId, extLengowProcess.defs.StatusEnum.DeliveryCanceled, Nothing) Then
                                msg.AddLineFormat("   Mise à jour du statut Syvoza de la commande {0}: {1}", f.cmdId, CInt(extLengowProcess.defs.StatusEnum.DeliveryCanceled))
                            Else
                                msg.AddLineFormat(frmExtendedMessage.MessageLevel.Failure, "   Erreur de mise à jour du statut Syvoza de la commande {0}", f.cmdId)
                                Continue For
                            End If

                            ' The ticket is reached through the order record's association, within
                            ' the same context as f.
                            Dim t = f.Ticket
                            ' FDOC_ANNULE in optionTicket marks a cancelled ticket. An already
                            ' flagged ticket does not have its stock put back a second time.
                            If (t.optionTicket And Syvoza.slBase.extDefs.cTicketBase.FDOC_ANNULE) <> 0 Then
                                msg.AddLineFormat(frmExtendedMessage.MessageLevel.Failure, "   Le ticket est déjà annulé dans le système pour la commande {0}", f.cmdId)
                            Else
                                ' Or sets only the cancel bit and keeps the other option bits.
                                t.optionTicket = t.optionTicket Or Syvoza.slBase.extDefs.cTicketBase.FDOC_ANNULE

                                Try
                                    ' This call runs right away, before SubmitChanges. On a failure
                                    ' the cancel flag and the status go back, so the cancel can be
                                    ' tried again.
                                    ctx.UpdateStockFromTicket(t.id, True, 0)
                                Catch ex As Exception
                                    msg.AddLineFormat(frmExtendedMessage.MessageLevel.Failure, "   Les stocks ne sont pas à jour pour la commande {0}: {1}", f.cmdId, ex.Message)
                                    ' And Not clears just the cancel bit, leaving the ticket's
                                    ' other flags as they were.
                                    t.optionTicket = t.optionTicket And Not Syvoza.slBase.extDefs.cTicketBase.FDOC_ANNULE
                                    cStatusMgr.ChangeInternalStatus(l_cmdId, extLengowProcess.defs.StatusEnum.LivraisonPreparee, Nothing)
                                End Try
                            End If
                        Else
                            msg.AddLineFormat(frmExtendedMessage.MessageLevel.Failure, "   La commande {0} a le status {1} et ne peut pas être annulée à ce stade", f.cmdId, f.status.ToString)
                        End If

                    End If
                Next

                ' One commit covers every row. Tickets whose stock update failed were already
                ' reverted in memory, so only the successful cancels keep the flag.
                ctx.SubmitChanges()
            End Using
            ' Successful cancels also add lines, so the report appears whenever at least one
            ' processed order is cancelled or refused.
            If msg.HasMessage() Then
                msg.ShowDialog("Rapport d'annulations de livraisons", "")
            End If
        End Using
    End Sub

    '==========================================================================================
    Private Sub RefundSelection()
        ' message is shared by all rows and appended to each row's report line after
        ' ChangeMarketStatus returns.
        Dim message As String = ""
        Using msg As New frmExtendedMessage

            Using ctx As New dcLengowDataContext(Syvoza.slConnect.defs.gDBConfigMgr.cxString)

                ' The lookup mirrors CancelSelectedShipment. Any status change here is made on the
                ' tracked record, so the final SubmitChanges stores either the refund request or
                ' the restored value.
                For row As Integer = Me.firstDataRow To Me.lastDataRow
                    If CType(fgResult.Item(row, colDef.selection), Boolean) Then

                        Dim l_cmdId = CType(fgResult.Item(row, colDef.cmdId), String)
                        Dim f = ctx.MS_TicketCmdInfos.FirstOrDefault(Function(ti) ti.cmdId = l_cmdId)

                        If f.status = extLengowProcess.defs.StatusEnum.ExpeditionConfirmee Then
                            ' Status 11 is set before ChangeMarketStatus receives the record, which
                            ' sends the refund for it. It goes back to 7 when that call fails.
                            f.status = extLengowProcess.defs.StatusEnum.RemboursementDemande
                            If cStatusMgr.ChangeMarketStatus(f, message) Then
                                msg.AddLineFormat("   Mise à jour du statut Lengow de la commande {0}: {1}", f.cmdId, message)
                            Else
                                msg.AddLineFormat(frmExtendedMessage.MessageLevel.Failure, "   Erreur de mise à jour du statut Lengow de la commande {0}: {1}", f.cmdId, message)
                                f.status = extLengowProcess.defs.StatusEnum.ExpeditionConfirmee
                            End If
                        Else
                            ' Orders not at ExpeditionConfirmee are reported with their status
                            ' name and are not touched.
                            msg.AddLineFormat(frmExtendedMessage.MessageLevel.Failure, "   La commande {0} a le statut {1} et ne peut être remboursée.", f.cmdId, f.status.ToString)
                        End If

                    End If
                Next

                ctx.SubmitChanges()
            End Using
            If msg.HasMessage() Then
                msg.ShowDialog("Rapport de remboursement", "")
            End If
        End Using
    End Sub

    '==========================================================================================
    Private Sub DeleteSelectedCommands()
        Using msg As New frmExtendedMessage

            Using ctx As New dcLengowDataContext(Syvoza.slConnect.defs.gDBConfigMgr.cxString)

                For row As Integer = Me.firstDataRow To Me.lastDataRow
                    If CType(fgResult.Item(row, colDef.selection), Boolean) Then

                        Dim l_cmdId = CType(fgResult.Item(row, colDef.cmdId), String)
                        ' The order is found by its id in this context so that it can be marked
                        ' for deletion.
                        Dim f = ctx.MS_TicketCmdInfos.FirstOrDefault(Function(ti) ti.cmdId = l_cmdId)

                        ' Any order still linked to an existing ticket is refused, so only
                        ' orphaned order records can be removed.
                        If Not ctx.Tickets.Any(Function(t) t.id = f.idTicket) Then
                            ' DeleteOnSubmit only marks the record, and every marked deletion is
                            ' sent in the single SubmitChanges below.
                            ctx.MS_TicketCmdInfos.DeleteOnSubmit(f)
                        Else
                            msg.AddLineFormat(frmExtendedMessage.MessageLevel.Failure, "   Erreur d'effacement de la commande {0}. Un ticket de caisse existe pour cette commande.", f.cmdId)
                        End If

                    End If
                Next

                ctx.SubmitChanges()
            End Using
            ' Successful deletions add no line, so this report appears only when at least one
            ' ticked order was refused.
            If msg.HasMessage() Then
                msg.ShowDialog("Rapport d'effacement", "")
            End If
        End Using
    End Sub
    '==========================================================================================
    Private Sub btRemb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRemb.Click
        ' Each handler only calls its routine. None reloads the grid, so the statuses shown stay
        ' as last loaded until the next search.
        RefundSelection()
    End Sub

    Private Sub btCancelShip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancelShip.Click
        ' Cancelling acts on the ticked rows only.
        CancelSelectedShipment()
    End Sub

    Private Sub btPrepareShip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPrepareShip.Click
        ' Preparing ignores the ticks and takes every to-deliver order with a ticket in the
        ' current date range.
        GenerateDeliveryOrder()
    End Sub

    Private Sub btDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDelete.Click
        ' Deletion acts on the ticked rows, and each one is checked for a remaining ticket.
        DeleteSelectedCommands()
    End Sub
End Class
