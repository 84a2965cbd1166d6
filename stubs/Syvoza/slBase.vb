' Stand-in for the host's libraries (Syvoza.slBase): its dialog base form and the types of the
' module interface.
Namespace slBase
    Public Class frmBaseDlg
        Inherits Form

        ''' <summary>
        ''' The host's visual style; kept and not applied.
        ''' </summary>
        Public Property VisualStyleHolder As C1.Win.C1Ribbon.VisualStyle
    End Class

    Public Class extDefs
        ''' <summary>
        ''' A button of the host's ribbon; with only tab and group, a separator.
        ''' </summary>
        Public Class cMenuDest
            Public tabName, groupName, text, action, toolTip As String
            Public image As Image

            Public Sub New(ByVal tabName As String, ByVal groupName As String)
                Me.tabName = tabName
                Me.groupName = groupName
            End Sub
            Public Sub New(ByVal tabName As String, ByVal groupName As String, ByVal text As String, ByVal action As String,
                           Optional ByVal image As Image = Nothing, Optional ByVal toolTip As String = Nothing)
                Me.New(tabName, groupName)
                Me.text = text
                Me.action = action
                Me.image = image
                Me.toolTip = toolTip
            End Sub
        End Class

        Public Class cExtModuleAssociatedFile
            Public sourceFile, destFile As String
        End Class

        Public Class cTicketBase
            Public Const FDOC_ANNULE As Integer = 2
        End Class
    End Class
End Namespace
