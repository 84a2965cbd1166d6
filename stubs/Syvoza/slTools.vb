' Stand-in for the host's libraries (Syvoza.slTools): its report and message dialogs.
Namespace slTools
    Public Enum SyvozaMessageBoxButtons
        OK = MessageBoxButtons.OK
        OKCancel = MessageBoxButtons.OKCancel
        YesNo = MessageBoxButtons.YesNo
    End Enum

    Public Class SyvozaMessage
        Public Shared Function Show(ByVal text As String, ByVal caption As String,
                                    Optional ByVal buttons As SyvozaMessageBoxButtons = SyvozaMessageBoxButtons.OK,
                                    Optional ByVal icon As MessageBoxIcon = MessageBoxIcon.None) As DialogResult
            Return MessageBox.Show(text, caption, CType(buttons, MessageBoxButtons), icon)
        End Function
    End Class

    ''' <summary>
    ''' A report built line by line, shown in a dialog and saved to a file.
    ''' </summary>
    Public Class frmExtendedMessage
        Inherits Form

        Public Enum MessageLevel
            Success
            Minor
            Failure
            [Error]
            Critical
        End Enum

        Private ReadOnly lines As New List(Of String)
        Private ReadOnly txt As New TextBox With {.Multiline = True, .ReadOnly = True, .Dock = DockStyle.Fill, .ScrollBars = ScrollBars.Both}

        Public Sub New()
            Size = New Size(700, 500)
            StartPosition = FormStartPosition.CenterParent
            Dim btClose As New Button With {.Text = "Fermer", .Dock = DockStyle.Bottom, .DialogResult = DialogResult.OK}
            Controls.Add(txt)
            Controls.Add(btClose)
            AcceptButton = btClose
            CancelButton = btClose
        End Sub

        Public Property Title As String
            Get
                Return Text
            End Get
            Set(ByVal value As String)
                Text = value
            End Set
        End Property

        Public Sub AddLine()
            lines.Add("")
        End Sub
        Public Sub AddLine(ByVal line As String, ByVal level As MessageLevel)
            lines.Add(If(level >= MessageLevel.Error, "!! ", "") & line)
        End Sub
        Public Sub AddLineFormat(ByVal format As String, ByVal ParamArray args() As Object)
            AddLine(String.Format(format, args), MessageLevel.Success)
        End Sub
        Public Sub AddLineFormat(ByVal level As MessageLevel, ByVal format As String, ByVal ParamArray args() As Object)
            AddLine(String.Format(format, args), level)
        End Sub

        Public Function HasMessage() As Boolean
            Return lines.Count > 0
        End Function
        Public Function GetMessage() As String
            Return String.Join(Environment.NewLine, lines)
        End Function
        Public Sub SaveMessageToFile(ByVal path As String)
            IO.File.WriteAllText(path, GetMessage())
        End Sub

        Public Shadows Function ShowDialog() As DialogResult
            txt.Text = GetMessage()
            Return MyBase.ShowDialog()
        End Function
        Public Shadows Function ShowDialog(ByVal title As String, ByVal header As String) As DialogResult
            Me.Title = title
            If header.Length > 0 Then lines.Insert(0, header)
            Return ShowDialog()
        End Function
    End Class
End Namespace
