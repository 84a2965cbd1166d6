''' <summary>
''' Internal statuses given to an order by the operations of the module.
''' </summary>
Public Class cCommand
    Public Const CMD_STATUS_ERROR As Integer = defs.StatusEnum.Canceled
    Public Const CMD_STATUS_SHIPPING_CONFIRMED As Integer = defs.StatusEnum.ExpeditionConfirmee
End Class
