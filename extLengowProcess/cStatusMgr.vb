''' <summary>
''' Translates the marketplaces' statuses into internal ones, keeps the internal status of the
''' orders and sends each order's action to the Lengow service.
''' </summary>
Public Class cStatusMgr

    Private Shared ReadOnly statuses As New Dictionary(Of String, defs.StatusEnum) From {
        {"accepted", defs.StatusEnum.Delivery},
        {"preorder", defs.StatusEnum.InFutureDelivery},
        {"shipped", defs.StatusEnum.ChangeStatusOnly},
        {"refunded", defs.StatusEnum.ChangeStatusOnly},
        {"refused", defs.StatusEnum.Canceled},
        {"canceled", defs.StatusEnum.Canceled}}

    ''' <summary>
    ''' A new sale is "new" on PriceMinister and Rakuten, whose orders must be accepted first, and
    ''' "waiting_shipping" on the others.
    ''' </summary>
    Public Shared Function GetStatus(ByVal statusStr As String, ByVal marketId As defs.MarketEnum) As defs.StatusEnum
        Dim newSale As String
        Select Case marketId
            Case defs.MarketEnum.PriceMinister, defs.MarketEnum.Rakuten
                newSale = "new"
            Case defs.MarketEnum.Amazon, defs.MarketEnum.Cdiscount, defs.MarketEnum.Fnac
                newSale = "waiting_shipping"
            Case Else
                Return defs.StatusEnum.InvalidMarketId
        End Select
        If statusStr.ToLower = newSale Then Return defs.StatusEnum.WaitingShipping
        Dim status As defs.StatusEnum
        If Not statuses.TryGetValue(statusStr.ToLower, status) Then Return defs.StatusEnum.InvalidMarketStatus
        Return status
    End Function

    ''' <summary>
    ''' ChangeStatusOnly keeps the internal status and Nothing keeps the text; False when the order
    ''' is unknown.
    ''' </summary>
    Public Shared Function ChangeInternalStatus(ByVal cmdId As String, ByVal newStatus As defs.StatusEnum, ByVal statusStr As String) As Boolean
        Using dc As New dcLengowDataContext(defs.cxString)
            Dim info As MS_TicketCmdInfo = dc.MS_TicketCmdInfos.FirstOrDefault(Function(f) f.cmdId = cmdId)
            If info Is Nothing Then Return False
            If newStatus <> defs.StatusEnum.ChangeStatusOnly Then info.status = newStatus
            If statusStr IsNot Nothing Then info.statusStr = statusStr
            dc.SubmitChanges()
        End Using
        Return True
    End Function

    Public Shared Function RejectCmd(ByVal mktInfo As defs.cMarketInfo, ByVal idFlux As String, ByVal cmdId As String, ByRef msg As String) As Boolean
        Return SendAction(mktInfo.marketName, idFlux, cmdId, "refuse", Nothing, msg)
    End Function

    ''' <summary>
    ''' Sends the action that the order's internal status calls for; msg receives the answer.
    ''' </summary>
    Public Shared Function ChangeMarketStatus(ByVal info As MS_TicketCmdInfo, ByRef msg As String) As Boolean
        Dim action As String
        Select Case CType(info.status, defs.StatusEnum)
            Case defs.StatusEnum.CmdLivrEnAttente, defs.StatusEnum.LivraisonProgramme
                action = "accept"
            Case defs.StatusEnum.ExpeditionConfirmee
                action = "ship"
            Case defs.StatusEnum.Canceled
                action = "cancel"
            Case defs.StatusEnum.RemboursementDemande
                action = "refund"
            Case defs.StatusEnum.Rejetée
                action = "refuse"
            Case Else
                msg = String.Format("Aucune action Lengow pour le statut {0}", CType(info.status, defs.StatusEnum))
                Return False
        End Select
        Return SendAction(defs.Markets(CType(info.marketplace, defs.MarketEnum)).marketName, info.idFlux, info.cmdId, action, info.tracking, msg)
    End Function

    Private Shared Function SendAction(ByVal market As String, ByVal idFlux As String, ByVal cmdId As String, ByVal action As String, ByVal tracking As String, ByRef msg As String) As Boolean
        Dim url As String = String.Format("{0}/{1}/{2}/{3}/{4}/", defs.LengowUrl, Uri.EscapeDataString(idFlux), market, Uri.EscapeDataString(cmdId), action)
        If Not String.IsNullOrEmpty(tracking) Then url &= "?tracking=" & Uri.EscapeDataString(tracking)
        Try
            Using wc As New WebClient With {.Encoding = Text.Encoding.UTF8}
                msg = wc.DownloadString(url)
            End Using
            Return True
        Catch ex As WebException
            msg = ex.Message
            Return False
        End Try
    End Function
End Class
