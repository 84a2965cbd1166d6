' Stand-in for the host's libraries (Syvoza.slCommun): its period control and grid column type.
Namespace slCommun
    Public Class ucDateRange
        Inherits UserControl

        Private ReadOnly lblTitle As New Label With {.Dock = DockStyle.Top, .Height = 16}
        Private ReadOnly dtStart As New DateTimePicker With {.Dock = DockStyle.Top, .Format = DateTimePickerFormat.Short}
        Private ReadOnly dtEnd As New DateTimePicker With {.Dock = DockStyle.Top, .Format = DateTimePickerFormat.Short}

        Public Sub New()
            Controls.AddRange(New Control() {dtEnd, dtStart, lblTitle})
        End Sub

        Public Function StartDate() As Date
            Return dtStart.Value.Date
        End Function
        Public Sub StartDate(ByVal value As Date)
            dtStart.Value = value
        End Sub
        Public Function EndDate() As Date
            Return dtEnd.Value.Date
        End Function
        Public Sub EndDate(ByVal value As Date)
            dtEnd.Value = value
        End Sub

        Public Property TitleText As String
            Get
                Return lblTitle.Text
            End Get
            Set(ByVal value As String)
                lblTitle.Text = value.Replace("&", "")
            End Set
        End Property
        Public Property TitleBold As Boolean
            Get
                Return lblTitle.Font.Bold
            End Get
            Set(ByVal value As Boolean)
                lblTitle.Font = New Font(lblTitle.Font, If(value, FontStyle.Bold, FontStyle.Regular))
            End Set
        End Property
    End Class

    Public Class cGridColDesc
        Public Enum gridColType
            [boolean]
            hidden
            C1date
            twips
            montant
        End Enum

        Public caption As String
        Public colType As gridColType
        Public size As Integer

        Public Sub New(ByVal caption As String, ByVal colType As gridColType, Optional ByVal size As Integer = 0)
            Me.caption = caption
            Me.colType = colType
            Me.size = size
        End Sub
    End Class
End Namespace
