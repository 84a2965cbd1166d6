' Stand-in for the ComponentOne controls, which can't be had here: plain Windows Forms controls
' with the members that the module and the host stand-in call.
Namespace C1Ribbon
    Public Enum VisualStyle
        Custom
        Office2007Blue
        Office2010Blue
        Office2010Black
        Office2010Silver
    End Enum

    Public Class C1StatusBar
        Inherits StatusStrip
        Implements ComponentModel.ISupportInitialize

        Public Sub BeginInit() Implements ComponentModel.ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace

Namespace C1Sizer
    Public Enum AutoSizeEnum
        None
        Grid
    End Enum

    ''' <summary>
    ''' A panel; GridDefinition, the layout grid of the real control, is kept and not applied.
    ''' </summary>
    Public Class C1Sizer
        Inherits Panel
        Implements ComponentModel.ISupportInitialize

        Public Shadows Property AutoSizeMode As AutoSizeEnum
        Public Property GridDefinition As String

        Public Sub BeginInit() Implements ComponentModel.ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace

Namespace C1FlexGrid
    Public Enum TreeStyleFlags
        None = 0
        Lines = 1
        Symbols = 2
    End Enum

    Public Class GridTree
        Public Property Column As Integer
        ''' <summary>
        ''' Column and Style are only kept here and no outline tree is drawn, whereas C1FlexGrid
        ''' shows its tree in that column.
        ''' </summary>
        Public Property Style As TreeStyleFlags
    End Class

    ''' <summary>
    ''' A grid whose row 0 is the fixed header row, shown by a DataGridView: row r of the grid is
    ''' row r - 1 of the view.
    ''' </summary>
    Public Class C1FlexGrid
        Inherits UserControl
        Implements ComponentModel.ISupportInitialize

        Friend ReadOnly View As New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False,
                                                      .AllowUserToDeleteRows = False, .RowHeadersVisible = False}
        Public ReadOnly Property Rows As RowCollection
        Public ReadOnly Property Tree As New GridTree

        Public Sub New()
            Rows = New RowCollection(Me)
            Controls.Add(View)
        End Sub

        ''' <summary>
        ''' Adds a column; only a Boolean column can be edited, and only when edit is True.
        ''' </summary>
        Public Sub AddColumn(ByVal caption As String, ByVal dataType As Type, ByVal visible As Boolean, ByVal format As String, ByVal edit As Boolean)
            Dim col As DataGridViewColumn = If(dataType Is GetType(Boolean), New DataGridViewCheckBoxColumn(), New DataGridViewTextBoxColumn())
            col.HeaderText = caption
            col.Visible = visible
            col.ValueType = dataType
            col.DefaultCellStyle.Format = format
            col.ReadOnly = Not edit
            View.Columns.Add(col)
        End Sub

        Default Public Property Item(ByVal row As Integer, ByVal col As Integer) As Object
            Get
                Return View.Rows(row - Rows.Fixed).Cells(col).Value
            End Get
            Set(ByVal value As Object)
                View.Rows(row - Rows.Fixed).Cells(col).Value = value
            End Set
        End Property

        Public Sub BeginInit() Implements ComponentModel.ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class RowCollection
        Private ReadOnly grid As C1FlexGrid

        Friend Sub New(ByVal owner As C1FlexGrid)
            grid = owner
        End Sub

        ''' <summary>
        ''' Fixed is always 1 in this stub, unlike C1FlexGrid, where Rows.Fixed can be set. Indexes
        ''' in Item and Count therefore always count one header row.
        ''' </summary>
        Public ReadOnly Property Fixed As Integer = 1
        Public Property DefaultSize As Integer

        Public Property Count As Integer
            Get
                Return Fixed + grid.View.Rows.Count
            End Get
            Set(ByVal value As Integer)
                If grid.View.Columns.Count = 0 Then Exit Property
                While grid.View.Rows.Count > Math.Max(0, value - Fixed)
                    grid.View.Rows.RemoveAt(grid.View.Rows.Count - 1)
                End While
                While Count < value
                    grid.View.Rows.Add()
                End While
            End Set
        End Property

        Public Function Add() As Row
            grid.View.Rows.Add()
            Return New Row(grid, Count - 1)
        End Function
    End Class

    Public Class Row
        Private ReadOnly grid As C1FlexGrid
        Public ReadOnly Property Index As Integer

        Friend Sub New(ByVal owner As C1FlexGrid, ByVal rowIndex As Integer)
            grid = owner
            Index = rowIndex
        End Sub

        Default Public Property Item(ByVal col As Integer) As Object
            Get
                Return grid(Index, col)
            End Get
            Set(ByVal value As Object)
                grid(Index, col) = value
            End Set
        End Property
    End Class
End Namespace
