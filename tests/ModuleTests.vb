''' <summary>
''' Checks the module's set-up and helpers without opening any form. InitModule must create the
''' Delivery folder under Lengow, and every menu action of AddMenuItems must name a public shared
''' parameterless Sub of frmDetail. The ToDataTable and LoadSequence extensions must turn Piece
''' objects into DataTable rows.
''' </summary>
Public Class ModuleTests
    Inherits TestShop

    <Fact>
    Public Sub InitModule_makes_the_Lengow_folders()
        Dim lengow As String = IO.Path.Combine(Application.StartupPath, "Lengow")
        ' TestShop's constructor has already run InitModule, so the folder is removed first to
        ' prove that this call creates it.
        If IO.Directory.Exists(lengow) Then IO.Directory.Delete(lengow, True)
        frmDetail.InitModule()
        Assert.True(IO.Directory.Exists(IO.Path.Combine(lengow, "Delivery")))
    End Sub

    <Fact>
    Public Sub Every_menu_button_names_a_Sub_of_frmDetail()
        Dim buttons As New List(Of Syvoza.slBase.extDefs.cMenuDest)
        frmDetail.AddMenuItems(buttons)
        ' UpdateExtModule is left out, and exactly 7 other actions must each be found by
        ' reflection with no parameters.
        Dim actions = buttons.Where(Function(b) b.action IsNot Nothing AndAlso b.action <> "UpdateExtModule").Select(Function(b) b.action).ToList()
        Assert.Equal(7, actions.Count)
        For Each a In actions
            Assert.NotNull(GetType(frmDetail).GetMethod(a, Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static, Nothing, Type.EmptyTypes, Nothing))
        Next
        Assert.NotNull(buttons.Last().image)
    End Sub

    ''' <summary>
    ''' One member is a field and the other a property, and the column checks below show both become
    ''' columns.
    ''' </summary>
    Public Class Piece
        Public nom As String
        Public Property prix As Decimal?
    End Class

    <Fact>
    Public Sub Objects_become_rows_of_a_DataTable()
        Dim pieces = {New Piece With {.nom = "Robe", .prix = 49.9D}, New Piece With {.nom = "Pull"}}
        Dim table As DataTable = pieces.ToDataTable()
        Assert.Equal(2, table.Rows.Count)
        Assert.Equal(49.9D, table.Rows(0)("prix"))
        ' A Nothing value of prix is stored as DBNull.
        Assert.Equal(DBNull.Value, table.Rows(1)("prix"))

        Dim into As New DataTable()
        into.Columns.Add("stock", GetType(Integer))
        pieces.LoadSequence(into, LoadOption.OverwriteChanges)
        ' The new columns are appended after the table's existing stock column.
        Assert.Equal({"stock", "nom", "prix"}, into.Columns.Cast(Of DataColumn)().Select(Function(c) c.ColumnName))
        Assert.Equal("Pull", into.Rows(1)("nom"))
        Assert.Throws(Of ArgumentNullException)(Sub() pieces.LoadSequence(Nothing, Nothing))
    End Sub
End Class
