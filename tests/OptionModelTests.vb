''' <summary>
''' Tests frmOptions and frmModel on the sample database. Options are saved with OK and read back
''' after InitLengowData reloads gOpt. Models are checked through ShownModels and EditFirstModel,
''' each of which opens a new frmModel and clicks btFilterModel before reading or setting its
''' controls.
''' </summary>
Public Class OptionModelTests
    Inherits TestShop

    <Fact>
    Public Sub Options_saved_by_Valider_are_read_back_by_a_new_start()
        Using frm As New frmOptions
            frm.Show()
            frm.tbInfoMag.Text = "Boutique du port"
            ' An empty tbSecuStocks makes OK show a dialog whose title starts with Options and
            ' leaves DialogResult at None. The empty ShopInfo read afterwards shows nothing from
            ' this form was saved.
            frm.tbSecuStocks.Text = ""
            Assert.StartsWith("Options", Answering(Sub() Click(frm.btOk)).Single())
            Assert.Equal(DialogResult.None, frm.DialogResult)
        End Using
        Assert.Equal("", defs.gOpt.GetOption("ShopInfo"))

        Using frm As New frmOptions
            frm.Show()
            frm.tbDelais.Text = "48"
            frm.chkSoldes.Checked = True
            frm.dtpDateDeb.Value = New Date(2026, 6, 1)
            frm.dtpDateFin.Value = New Date(2026, 6, 30)
            ' The comma is a decimal separator here, and the last check shows GetDec reads 1,5 and
            ' 1.5 alike.
            frm.tbPoids.Text = "1,5"
            Click(frm.btOk)
        End Using
        ' Reloading gOpt from the database makes the reads below come from what OK stored.
        defs.InitLengowData(defs.cxString)
        Assert.Equal("48", defs.gOpt.GetOption("Delais"))
        Assert.True(CBool(defs.gOpt.GetOption("Soldes")))
        Assert.Equal(New Date(2026, 6, 30), CDate(defs.gOpt.GetOption("DateFinPromo")))
        Assert.Equal(1.5D, defs.GetDec(defs.gOpt.GetOption("Poids")))
        Assert.Equal(defs.GetDec("1.5"), defs.GetDec("1,5"))
    End Sub

    <Fact>
    Public Sub Modeles_is_refused_while_no_material_exists()
        ' A new database has no MS_Matiere row, so Modeles shows a single dialog whose title
        ' starts with Lengow.
        Dim seen = Answering(AddressOf frmDetail.Modeles)
        Assert.StartsWith("Lengow", Assert.Single(seen))
    End Sub

    Private Function ShownModels(ByVal categ As Integer, ByVal fourn As Integer) As List(Of String)
        Using frm As New frmModel
            frm.Show()
            ' A value of 0 leaves the box unticked and turns that filter off. In the sample,
            ' category 1 holds the two Robe models and supplier 2 holds Pull Nordique and Robe
            ' Alba, so both filters together leave only Robe Alba.
            frm.chkCateg.Checked = categ > 0
            frm.cbCateg.SelectedValue = categ
            frm.chkFourn.Checked = fourn > 0
            frm.cbFourn.SelectedValue = fourn
            Click(frm.btFilterModel)
            Return frm.ModelDataGridView.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells("Model").Value)).ToList()
        End Using
    End Function

    <Fact>
    Public Sub Models_are_filtered_by_the_ticked_category_and_supplier()
        Assert.Equal({"Pull Nordique", "Robe Alba", "Robe Lina"}, ShownModels(0, 0))
        Assert.Equal({"Robe Alba", "Robe Lina"}, ShownModels(1, 0))
        Assert.Equal({"Pull Nordique", "Robe Alba"}, ShownModels(0, 2))
        Assert.Equal({"Robe Alba"}, ShownModels(1, 2))
    End Sub

    Private Function EditFirstModel(ByVal idMatiere As Integer, ByVal description As String) As Object()
        Dim shown As Object()
        Using frm As New frmModel
            frm.Show()
            Click(frm.btFilterModel)
            shown = {frm.cbMatiere.SelectedValue, frm.tbDesc.Text}
            frm.cbMatiere.SelectedValue = idMatiere
            frm.tbDesc.Text = description
            Click(frm.btOk)
        End Using
        Return shown
    End Function

    <Fact>
    Public Sub A_models_record_is_created_updated_and_deleted_by_the_form()
        Dim laine As New MS_Matiere With {.matiere = "Laine"}
        Using dc = NewContext()
            dc.MS_Matieres.InsertOnSubmit(laine)
            dc.SubmitChanges()
        End Using

        ' A matiere of 0 with an empty description stores no MS_Model row, so the count stays 0.
        EditFirstModel(0, "")
        Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM MS_Model"))
        EditFirstModel(laine.id, "Pure laine")
        ' The second edit first shows the values saved by the one before it, and the record is the
        ' row with idMod 3.
        Assert.Equal({CObj(laine.id), "Pure laine"}, EditFirstModel(laine.id, "Laine des Alpes"))
        Assert.Equal("Laine des Alpes", Scalar("SELECT description FROM MS_Model WHERE idMod = 3"))

        Using frm As New frmModel
            frm.Show()
            Click(frm.btFilterModel)
            ' With the table renamed, loading the row selected next fails with a dialog whose
            ' title starts with Lengow. After the rename is undone, OK with Coton leaves the
            ' stored description unchanged.
            Scalar("ALTER TABLE MS_Model RENAME TO MS_Model_away")
            Assert.StartsWith("Lengow", Answering(Sub() frm.ModelDataGridView.CurrentCell = frm.ModelDataGridView(0, 1)).Single())
            Scalar("ALTER TABLE MS_Model_away RENAME TO MS_Model")
            frm.tbDesc.Text = "Coton"
            Click(frm.btOk)
        End Using
        Assert.Equal("Laine des Alpes", Scalar("SELECT group_concat(description) FROM MS_Model"))
        ' Clearing both values again deletes the record, bringing the count back to 0.
        EditFirstModel(0, "")
        Assert.Equal(0L, Scalar("SELECT COUNT(*) FROM MS_Model"))
    End Sub
End Class
