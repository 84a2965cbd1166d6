' Fills each control from defs.gOpt when the form loads, and on OK writes the values back under
' the same option keys before calling SaveData and setting DialogResult to OK. Loading and saving
' must use the same key for each control, or a saved value is never read back.
Imports extLengowProcess

Public Class frmOptions

    Private Sub frmOptions_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        tbDelais.Text = defs.gOpt.GetOption("Delais")
        ' CBool and CDate throw when a stored text can't be converted, so Load fails unless the
        ' "Soldes" and the two promo date options hold convertible values.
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
        ' The numbers are read before any option is set: one that can't be read changes no option
        ' and keeps the dialog open, which closes only once the options are saved.
        Dim delais, secuStock As Integer
        Dim poids As Decimal
        Try
            delais = CInt(tbDelais.Text)
            poids = defs.GetDec(tbPoids.Text)
            secuStock = CInt(tbSecuStocks.Text)
        Catch ex As Exception
            Syvoza.slTools.SyvozaMessage.Show("Le délai, le poids et la marge de sécurité des stocks doivent être des nombres.", "Options")
            Exit Sub
        End Try

        defs.gOpt.SetOption("Delais", delais.ToString)
        defs.gOpt.SetOption("Soldes", chkSoldes.Checked.ToString)
        defs.gOpt.SetOption("PromoTexte", tbPromoText.Text)
        ' ToShortDateString keeps only the date in the current culture's short format, which CDate
        ' parses back in Load under the same culture.
        defs.gOpt.SetOption("DateDebutPromo", dtpDateDeb.Value.ToShortDateString)
        defs.gOpt.SetOption("DateFinPromo", dtpDateFin.Value.ToShortDateString)
        defs.gOpt.SetOption("DescCodePromo", tbDescCode.Text)
        defs.gOpt.SetOption("CodePromo", tbCode.Text)
        defs.gOpt.SetOption("ShopInfo", tbInfoMag.Text)
        ' The Decimal is written with the current culture's decimal separator.
        defs.gOpt.SetOption("Poids", poids.ToString)
        defs.gOpt.SetOption("SecuriteStock", secuStock.ToString)

        defs.gOpt.SetOption("Desc1", tbD1.Text)
        defs.gOpt.SetOption("Desc2", tbD2.Text)
        defs.gOpt.SetOption("Desc3", tbD3.Text)
        defs.gOpt.SetOption("Desc4", tbD4.Text)
        defs.gOpt.SetOption("Desc5", tbD5.Text)

        ' Called once, after every SetOption, so all the options are written together.
        defs.gOpt.SaveData()
        Me.DialogResult = DialogResult.OK
    End Sub

End Class
