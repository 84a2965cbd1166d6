' Stand-in for the host's libraries (Syvoza.slBaseGrid): the search form whose search button fills
' the result grid through FillGrid.

Namespace slBaseGrid
    Public Class frmBaseRech
        Inherits Form

        Public WithEvents szDialog As New C1.Win.C1Sizer.C1Sizer With {.Dock = DockStyle.Fill}
        Public WithEvents gbResult As New GroupBox With {.Text = "Résultat"}
        Public WithEvents fgResult As New C1FlexGrid With {.Location = New Point(2, 15)}
        Public WithEvents btSearch As New Button With {.Text = "&Rechercher"}
        Public WithEvents btClose As New Button With {.Text = "&Fermer", .DialogResult = DialogResult.Cancel}
        Public WithEvents btPrint As New Button With {.Text = "&Imprimer"}
        Public WithEvents lblNoResult As New Label With {.Text = "Aucun résultat", .Visible = False}
        Public WithEvents elemSel As New TextBox
        Public WithEvents C1StatusBar1 As New C1.Win.C1Ribbon.C1StatusBar
        Public tTip As New ToolTip
        Public fgAllowEdit As Boolean

        Public Sub New()
            gbResult.Controls.Add(fgResult)
            szDialog.Controls.AddRange(New Control() {gbResult, btSearch, btClose, btPrint, lblNoResult, elemSel})
            Controls.Add(szDialog)
            Controls.Add(C1StatusBar1)
            CancelButton = btClose
        End Sub

        Private myColList As List(Of cGridColDesc)
        Public Property ColList As List(Of cGridColDesc)
            Get
                Return myColList
            End Get
            Set(ByVal value As List(Of cGridColDesc))
                myColList = value
                For Each c In value
                    Select Case c.colType
                        Case cGridColDesc.gridColType.boolean
                            fgResult.AddColumn(c.caption, GetType(Boolean), True, "", fgAllowEdit)
                        Case cGridColDesc.gridColType.hidden
                            fgResult.AddColumn(c.caption, GetType(Object), False, "", False)
                        Case cGridColDesc.gridColType.C1date
                            fgResult.AddColumn(c.caption, GetType(Date), True, "d", False)
                        Case cGridColDesc.gridColType.montant
                            fgResult.AddColumn(c.caption, GetType(Decimal), True, "N" & c.size, False)
                        Case Else
                            fgResult.AddColumn(c.caption, GetType(String), True, "", False)
                    End Select
                Next
            End Set
        End Property

        Public ReadOnly Property firstDataRow As Integer
            Get
                Return fgResult.Rows.Fixed
            End Get
        End Property
        Public ReadOnly Property lastDataRow As Integer
            Get
                Return fgResult.Rows.Count - 1
            End Get
        End Property

        ''' <summary>
        ''' Fills the grid's rows; returns how many were found.
        ''' </summary>
        Protected Overridable Function FillGrid() As Integer
            Return 0
        End Function

        Protected Sub BeginDatabaseSearch()
            Cursor = Cursors.WaitCursor
        End Sub
        Protected Sub EndDatabaseSearch()
            Cursor = Cursors.Default
        End Sub

        Private Sub btSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btSearch.Click
            fgResult.Rows.Count = fgResult.Rows.Fixed
            lblNoResult.Visible = FillGrid() = 0
        End Sub
    End Class
End Namespace
