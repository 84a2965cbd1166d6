<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptions
    Inherits Syvoza.slBase.frmBaseDlg

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.chkSoldes = New System.Windows.Forms.CheckBox()
        Me.gbSoldes = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tbCode = New System.Windows.Forms.TextBox()
        Me.dtpDateFin = New System.Windows.Forms.DateTimePicker()
        Me.dtpDateDeb = New System.Windows.Forms.DateTimePicker()
        Me.tbDescCode = New System.Windows.Forms.TextBox()
        Me.tbPromoText = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tbInfoMag = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.btOk = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.tbD5 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.tbD4 = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.tbD3 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.tbD2 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.tbD1 = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.tbDelais = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.tbPoids = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.tbSecuStocks = New System.Windows.Forms.TextBox()
        Me.gbSoldes.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkSoldes
        '
        Me.chkSoldes.AutoSize = True
        Me.chkSoldes.Location = New System.Drawing.Point(12, 115)
        Me.chkSoldes.Name = "chkSoldes"
        Me.chkSoldes.Size = New System.Drawing.Size(58, 17)
        Me.chkSoldes.TabIndex = 0
        Me.chkSoldes.Text = "Soldes"
        Me.chkSoldes.UseVisualStyleBackColor = True
        '
        'gbSoldes
        '
        Me.gbSoldes.Controls.Add(Me.Label5)
        Me.gbSoldes.Controls.Add(Me.Label4)
        Me.gbSoldes.Controls.Add(Me.Label3)
        Me.gbSoldes.Controls.Add(Me.tbCode)
        Me.gbSoldes.Controls.Add(Me.dtpDateFin)
        Me.gbSoldes.Controls.Add(Me.dtpDateDeb)
        Me.gbSoldes.Controls.Add(Me.tbDescCode)
        Me.gbSoldes.Controls.Add(Me.tbPromoText)
        Me.gbSoldes.Controls.Add(Me.Label2)
        Me.gbSoldes.Controls.Add(Me.Label1)
        Me.gbSoldes.Location = New System.Drawing.Point(13, 138)
        Me.gbSoldes.Name = "gbSoldes"
        Me.gbSoldes.Size = New System.Drawing.Size(391, 161)
        Me.gbSoldes.TabIndex = 1
        Me.gbSoldes.TabStop = False
        Me.gbSoldes.Text = "Infos Soldes"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(13, 129)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(64, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Code promo"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(13, 103)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(94, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Desc. code promo"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(13, 80)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(47, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Date Fin"
        '
        'tbCode
        '
        Me.tbCode.Location = New System.Drawing.Point(111, 126)
        Me.tbCode.Name = "tbCode"
        Me.tbCode.Size = New System.Drawing.Size(272, 20)
        Me.tbCode.TabIndex = 4
        '
        'dtpDateFin
        '
        Me.dtpDateFin.Location = New System.Drawing.Point(111, 74)
        Me.dtpDateFin.Name = "dtpDateFin"
        Me.dtpDateFin.Size = New System.Drawing.Size(200, 20)
        Me.dtpDateFin.TabIndex = 2
        '
        'dtpDateDeb
        '
        Me.dtpDateDeb.Location = New System.Drawing.Point(111, 47)
        Me.dtpDateDeb.Name = "dtpDateDeb"
        Me.dtpDateDeb.Size = New System.Drawing.Size(200, 20)
        Me.dtpDateDeb.TabIndex = 1
        '
        'tbDescCode
        '
        Me.tbDescCode.Location = New System.Drawing.Point(111, 100)
        Me.tbDescCode.Name = "tbDescCode"
        Me.tbDescCode.Size = New System.Drawing.Size(272, 20)
        Me.tbDescCode.TabIndex = 3
        '
        'tbPromoText
        '
        Me.tbPromoText.Location = New System.Drawing.Point(111, 20)
        Me.tbPromoText.Name = "tbPromoText"
        Me.tbPromoText.Size = New System.Drawing.Size(272, 20)
        Me.tbPromoText.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(13, 53)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Date début"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(67, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Texte Promo"
        '
        'tbInfoMag
        '
        Me.tbInfoMag.Location = New System.Drawing.Point(143, 32)
        Me.tbInfoMag.Name = "tbInfoMag"
        Me.tbInfoMag.Size = New System.Drawing.Size(239, 20)
        Me.tbInfoMag.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 35)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(67, 13)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Info magasin"
        '
        'btCancel
        '
        Me.btCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.Location = New System.Drawing.Point(248, 466)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(74, 22)
        Me.btCancel.TabIndex = 3
        Me.btCancel.Text = "Annuler"
        Me.btCancel.UseVisualStyleBackColor = True
        '
        'btOk
        '
        Me.btOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btOk.Location = New System.Drawing.Point(328, 466)
        Me.btOk.Name = "btOk"
        Me.btOk.Size = New System.Drawing.Size(74, 22)
        Me.btOk.TabIndex = 2
        Me.btOk.Text = "Valider"
        Me.btOk.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.tbD5)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.tbD4)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.tbD3)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.tbD2)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.tbD1)
        Me.GroupBox1.Location = New System.Drawing.Point(13, 306)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(391, 153)
        Me.GroupBox1.TabIndex = 13
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Descriptions modèles"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(13, 126)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(21, 13)
        Me.Label11.TabIndex = 14
        Me.Label11.Text = "D5"
        '
        'tbD5
        '
        Me.tbD5.Location = New System.Drawing.Point(111, 123)
        Me.tbD5.Name = "tbD5"
        Me.tbD5.Size = New System.Drawing.Size(272, 20)
        Me.tbD5.TabIndex = 4
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(13, 100)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(21, 13)
        Me.Label10.TabIndex = 12
        Me.Label10.Text = "D4"
        '
        'tbD4
        '
        Me.tbD4.Location = New System.Drawing.Point(111, 97)
        Me.tbD4.Name = "tbD4"
        Me.tbD4.Size = New System.Drawing.Size(272, 20)
        Me.tbD4.TabIndex = 3
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(13, 74)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(21, 13)
        Me.Label9.TabIndex = 10
        Me.Label9.Text = "D3"
        '
        'tbD3
        '
        Me.tbD3.Location = New System.Drawing.Point(111, 71)
        Me.tbD3.Name = "tbD3"
        Me.tbD3.Size = New System.Drawing.Size(272, 20)
        Me.tbD3.TabIndex = 2
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(13, 48)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(21, 13)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "D2"
        '
        'tbD2
        '
        Me.tbD2.Location = New System.Drawing.Point(111, 45)
        Me.tbD2.Name = "tbD2"
        Me.tbD2.Size = New System.Drawing.Size(272, 20)
        Me.tbD2.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(13, 22)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(21, 13)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "D1"
        '
        'tbD1
        '
        Me.tbD1.Location = New System.Drawing.Point(111, 19)
        Me.tbD1.Name = "tbD1"
        Me.tbD1.Size = New System.Drawing.Size(272, 20)
        Me.tbD1.TabIndex = 0
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(12, 9)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(125, 13)
        Me.Label12.TabIndex = 15
        Me.Label12.Text = "Délai envoi catalogue (h)"
        '
        'tbDelais
        '
        Me.tbDelais.Location = New System.Drawing.Point(143, 6)
        Me.tbDelais.Name = "tbDelais"
        Me.tbDelais.Size = New System.Drawing.Size(95, 20)
        Me.tbDelais.TabIndex = 0
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(12, 61)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(33, 13)
        Me.Label13.TabIndex = 17
        Me.Label13.Text = "Poids"
        '
        'tbPoids
        '
        Me.tbPoids.Location = New System.Drawing.Point(143, 58)
        Me.tbPoids.Name = "tbPoids"
        Me.tbPoids.Size = New System.Drawing.Size(95, 20)
        Me.tbPoids.TabIndex = 16
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(12, 87)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(97, 13)
        Me.Label14.TabIndex = 19
        Me.Label14.Text = "Marge sécu stocks"
        '
        'tbSecuStocks
        '
        Me.tbSecuStocks.Location = New System.Drawing.Point(143, 84)
        Me.tbSecuStocks.Name = "tbSecuStocks"
        Me.tbSecuStocks.Size = New System.Drawing.Size(95, 20)
        Me.tbSecuStocks.TabIndex = 18
        '
        'frmOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(414, 500)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.tbSecuStocks)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.tbPoids)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.tbDelais)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btOk)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.tbInfoMag)
        Me.Controls.Add(Me.gbSoldes)
        Me.Controls.Add(Me.chkSoldes)
        Me.Name = "frmOptions"
        Me.Text = "Options"
        Me.gbSoldes.ResumeLayout(False)
        Me.gbSoldes.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkSoldes As System.Windows.Forms.CheckBox
    Friend WithEvents gbSoldes As System.Windows.Forms.GroupBox
    Friend WithEvents tbCode As System.Windows.Forms.TextBox
    Friend WithEvents dtpDateFin As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpDateDeb As System.Windows.Forms.DateTimePicker
    Friend WithEvents tbDescCode As System.Windows.Forms.TextBox
    Friend WithEvents tbPromoText As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tbInfoMag As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents btOk As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents tbD1 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents tbD5 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents tbD4 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents tbD3 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents tbD2 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents tbDelais As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents tbPoids As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents tbSecuStocks As System.Windows.Forms.TextBox
End Class
