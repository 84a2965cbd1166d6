Imports extLengowProcess

Public Class frmOptions

    Private Sub frmOptions_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        tbDelais.Text = defs.gOpt.GetOption("Delais")
        ' Checked.ToString stores "True" or "False", which CBool reads back.
        chkSoldes.Checked = CBool(defs.gOpt.GetOption("Soldes"))
        tbPromoText.Text = defs.gOpt.GetOption("PromoTexte")
        dtpDateDeb.Value = CDate(defs.gOpt.GetOption("DateDebutPromo"))
        dtpDateFin.Value = CDate(defs.gOpt.GetOption("DateFinPromo"))
        tbDescCode.Text = defs.gOpt.GetOption("DescCodePromo")
        tbCode.Text = defs.gOpt.GetOption("CodePromo")
        tbInfoMag.Text = defs.gOpt.GetOption("ShopInfo")
        tbPoids.Text = defs.gOpt.GetOption("Poids")
        tbSecuStocks.Text = defs.gOpt.GetOption("SecuriteStock")

        tbD1.Text = defs.gOpt.GetOption("Desc1")
        tbD2.Text = defs.gOpt.GetOption("Desc2")
        tbD3.Text = defs.gOpt.GetOption("Desc3")
        tbD4.Text = defs.gOpt.GetOption("Desc4")
        tbD5.Text = defs.gOpt.GetOption("Desc5")
    End Sub

    Private Sub btOk_Click(sender As Object, e As EventArgs) Handles btOk.Click
        defs.gOpt.SetOption("Delais", CInt(tbDelais.Text).ToString)
        defs.gOpt.SetOption("Soldes", chkSoldes.Checked.ToString)
        defs.gOpt.SetOption("PromoTexte", tbPromoText.Text)
        ' Dates are stored as current-culture short date strings and read back with CDate, so
        ' saving and loading must run under the same culture.
        defs.gOpt.SetOption("DateDebutPromo", dtpDateDeb.Value.ToShortDateString)
        defs.gOpt.SetOption("DateFinPromo", dtpDateFin.Value.ToShortDateString)
        defs.gOpt.SetOption("DescCodePromo", tbDescCode.Text)
        defs.gOpt.SetOption("CodePromo", tbCode.Text)
        defs.gOpt.SetOption("ShopInfo", tbInfoMag.Text)
        defs.gOpt.SetOption("Poids", defs.GetDec(tbPoids.Text).ToString)
        ' CInt throws on empty or non-numeric text. The options set above stay changed in memory,
        ' but SaveData below is never reached.
        defs.gOpt.SetOption("SecuriteStock", CInt(tbSecuStocks.Text).ToString)

        defs.gOpt.SetOption("Desc1", tbD1.Text)
        defs.gOpt.SetOption("Desc2", tbD2.Text)
        defs.gOpt.SetOption("Desc3", tbD3.Text)
        defs.gOpt.SetOption("Desc4", tbD4.Text)
        defs.gOpt.SetOption("Desc5", tbD5.Text)

        defs.gOpt.SaveData()
    End Sub

End Class
