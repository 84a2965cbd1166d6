' Maintains marketplace orders through the Lengow data context: it can cancel a single order or
' confirm deliveries in bulk from a semicolon-delimited file. Both paths look up orders in
' MS_TicketCmdInfos by cmdId, change their status fields, call SubmitChanges and then push the
' status to the market through cStatusMgr.ChangeMarketStatus. Outcomes are reported in French,
' either through the ByRef resultMsg or as lines added to a frmExtendedMessage report.
Imports Syvoza

Public Class cOperations
    ''' <summary>
    ''' Returns True only when the order exists, its ticket was not already cancelled, the stock
    ''' update succeeded and the market accepted the new status. In every case resultMsg explains
    ''' the outcome.
    ''' </summary>
    Public Shared Function CancelCmd(cmdId As String, cmdStatus As String, ByRef resultMsg As String) As Boolean
        Using dc As New extLengowProcess.dcLengowDataContext(slConnect.defs.gDBConfigMgr.cxString)
            Dim cmd As extLengowProcess.MS_TicketCmdInfo = (From f As extLengowProcess.MS_TicketCmdInfo In dc.MS_TicketCmdInfos Where f.cmdId = cmdId).FirstOrDefault
            If cmd Is Nothing Then
                resultMsg = "Commande non trouvée dans le système"
                Return False
            End If

            Dim t As extLengowProcess.Ticket = cmd.Ticket
            ' optionTicket is a bit field in which the FDOC_ANNULE bit marks a cancelled ticket,
            ' so a second cancel of the same ticket is refused.
            If (t.optionTicket And slBase.extDefs.cTicketBase.FDOC_ANNULE) <> 0 Then
                resultMsg = "Le ticket est déjà annulé dans le système"
                Return False
            End If

            t.optionTicket = t.optionTicket Or slBase.extDefs.cTicketBase.FDOC_ANNULE
            Try
                ' If this call throws, the method returns before SubmitChanges, so this context
                ' does not save the cancel flag set above.
                dc.UpdateStockFromTicket(t.id, True, 0)
            Catch ex As Exception
                resultMsg = String.Format("Erreur de mise à jour des stocks: {0}", ex.Message)
                Return False
            End Try

            cmd.status = extLengowProcess.cCommand.CMD_STATUS_ERROR
            cmd.statusStr = cmdStatus
            ' Changes are saved before the market call, so a failed ChangeMarketStatus leaves the
            ' order cancelled locally even though the method returns False.
            dc.SubmitChanges()

            Dim err As String = ""
            If extLengowProcess.cStatusMgr.ChangeMarketStatus(cmd, err) Then
                resultMsg = "Commande annulée " + err
                Return True
            Else
                resultMsg = String.Format("Erreur de mise à jour du status de la commande {0}: {1}", cmd.cmdId, err)
                Return False
            End If

        End Using
    End Function
    ''' <summary>
    ''' Each row is read as cmdId;tracking. Known orders are marked as shipping confirmed and sent
    ''' to the market, and unknown ones are reported as minor messages.
    ''' </summary>
    Public Shared Sub UpdateDeliveryStatus()
        Using ofd As OpenFileDialog = New OpenFileDialog
            ofd.InitialDirectory = Application.StartupPath
            ofd.Title = "Selection du fichier"
            ofd.RestoreDirectory = True
            ofd.DefaultExt = "*.txt"
            ofd.Filter = "Masque prédéfini (*.txt)|*.txt|Tous les fichiers|*.*"
            If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Using msg As New slTools.frmExtendedMessage
                    Using fs As Microsoft.VisualBasic.FileIO.TextFieldParser = New Microsoft.VisualBasic.FileIO.TextFieldParser(ofd.FileName)

                        Cursor.Current = Cursors.WaitCursor
                        fs.TextFieldType = FileIO.FieldType.Delimited
                        fs.SetDelimiters(New String() {";"})
                        Dim currentRow As String()
                        Dim err As String = ""
                        Using dc As New extLengowProcess.dcLengowDataContext(slConnect.defs.gDBConfigMgr.cxString)
                            While Not fs.EndOfData
                                currentRow = fs.ReadFields()

                                ' Length is used as a Boolean here, so rows whose first field is
                                ' empty are skipped.
                                If currentRow(0).Length Then
                                    Dim cmd As extLengowProcess.MS_TicketCmdInfo = (From f As extLengowProcess.MS_TicketCmdInfo In dc.MS_TicketCmdInfos Where f.cmdId = currentRow(0)).FirstOrDefault
                                    If cmd Is Nothing Then
                                        msg.AddLineFormat(slTools.frmExtendedMessage.MessageLevel.Minor, "   Commande non trouvée dans la base {0}", currentRow(0))
                                    Else
                                        cmd.status = extLengowProcess.cCommand.CMD_STATUS_SHIPPING_CONFIRMED
                                        cmd.tracking = currentRow(1)
                                        If extLengowProcess.cStatusMgr.ChangeMarketStatus(cmd, err) Then
                                            msg.AddLineFormat("   Mise à jour du statut Lengow de la commande {0}: {1}", cmd.cmdId, err)
                                        Else
                                            msg.AddLineFormat(slTools.frmExtendedMessage.MessageLevel.Minor, "   Erreur de mise à jour du statut Lengow de la commande {0}: {1}", cmd.cmdId, err)
                                        End If
                                    End If
                                End If

                            End While
                            ' A single SubmitChanges after the loop saves the status and tracking
                            ' of every row together, after all market calls have already run.
                            dc.SubmitChanges()
                        End Using

                        Cursor.Current = Cursors.Default
                    End Using

                    ' The report dialog opens only when HasMessage says lines were collected.
                    If msg.HasMessage Then
                        msg.ShowDialog("Rapports de livraison", "")
                    End If
                End Using
            End If
        End Using

    End Sub

End Class
