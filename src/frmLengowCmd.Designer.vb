<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLengowCmd
    Inherits Syvoza.slBaseGrid.frmBaseRech

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLengowCmd))
        Me.ucDatesN = New Syvoza.slCommun.ucDateRange()
        Me.chkToDeliver = New System.Windows.Forms.CheckBox()
        Me.btPrepareShip = New System.Windows.Forms.Button()
        Me.btRemb = New System.Windows.Forms.Button()
        Me.btCancelShip = New System.Windows.Forms.Button()
        Me.btDelete = New System.Windows.Forms.Button()
        Me.gbResult.SuspendLayout()
        CType(Me.fgResult, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.szDialog, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.szDialog.SuspendLayout()
        CType(Me.C1StatusBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'elemSel
        '
        Me.elemSel.Location = New System.Drawing.Point(52, 155)
        Me.elemSel.Size = New System.Drawing.Size(103, 20)
        Me.elemSel.Visible = False
        '
        'lblNoResult
        '
        Me.lblNoResult.Location = New System.Drawing.Point(583, 55)
        Me.lblNoResult.Size = New System.Drawing.Size(104, 15)
        '
        'btSearch
        '
        Me.btSearch.Location = New System.Drawing.Point(586, 11)
        Me.btSearch.Size = New System.Drawing.Size(101, 43)
        '
        'gbResult
        '
        Me.gbResult.Location = New System.Drawing.Point(11, 71)
        Me.gbResult.Size = New System.Drawing.Size(676, 297)
        '
        'fgResult
        '
        Me.fgResult.Rows.Count = 3
        Me.fgResult.Rows.DefaultSize = 17
        Me.fgResult.Size = New System.Drawing.Size(672, 280)
        Me.fgResult.Tree.Column = 0
        Me.fgResult.Tree.Style = C1.Win.C1FlexGrid.TreeStyleFlags.None
        '
        'szDialog
        '
        Me.szDialog.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.None
        Me.szDialog.Controls.Add(Me.btDelete)
        Me.szDialog.Controls.Add(Me.btCancelShip)
        Me.szDialog.Controls.Add(Me.btRemb)
        Me.szDialog.Controls.Add(Me.btPrepareShip)
        Me.szDialog.Controls.Add(Me.chkToDeliver)
        Me.szDialog.Controls.Add(Me.ucDatesN)
        Me.szDialog.GridDefinition = resources.GetString("szDialog.GridDefinition")
        Me.szDialog.Size = New System.Drawing.Size(699, 405)
        Me.szDialog.Controls.SetChildIndex(Me.elemSel, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btClose, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btPrint, 0)
        Me.szDialog.Controls.SetChildIndex(Me.gbResult, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btSearch, 0)
        Me.szDialog.Controls.SetChildIndex(Me.lblNoResult, 0)
        Me.szDialog.Controls.SetChildIndex(Me.ucDatesN, 0)
        Me.szDialog.Controls.SetChildIndex(Me.chkToDeliver, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btPrepareShip, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btRemb, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btCancelShip, 0)
        Me.szDialog.Controls.SetChildIndex(Me.btDelete, 0)
        '
        'btClose
        '
        Me.btClose.Location = New System.Drawing.Point(607, 372)
        Me.btClose.Size = New System.Drawing.Size(80, 24)
        '
        'btPrint
        '
        Me.btPrint.Location = New System.Drawing.Point(516, 372)
        Me.btPrint.Size = New System.Drawing.Size(87, 24)
        '
        'ucDatesN
        '
        Me.ucDatesN.Location = New System.Drawing.Point(11, 11)
        Me.ucDatesN.Name = "ucDatesN"
        Me.ucDatesN.Size = New System.Drawing.Size(133, 59)
        Me.ucDatesN.TabIndex = 6
        Me.ucDatesN.TitleBold = False
        Me.ucDatesN.TitleText = "&Période"
        '
        'chkToDeliver
        '
        Me.chkToDeliver.AutoSize = True
        Me.chkToDeliver.Location = New System.Drawing.Point(189, 11)
        Me.chkToDeliver.Name = "chkToDeliver"
        Me.chkToDeliver.Size = New System.Drawing.Size(230, 17)
        Me.chkToDeliver.TabIndex = 7
        Me.chkToDeliver.Text = "Afficher uniquement les commandes à livrer"
        Me.chkToDeliver.UseVisualStyleBackColor = True
        '
        'btPrepareShip
        '
        Me.btPrepareShip.Location = New System.Drawing.Point(11, 372)
        Me.btPrepareShip.Name = "btPrepareShip"
        Me.btPrepareShip.Size = New System.Drawing.Size(111, 24)
        Me.btPrepareShip.TabIndex = 8
        Me.btPrepareShip.Text = "Préparation livraison"
        Me.tTip.SetToolTip(Me.btPrepareShip, "Sauvegarde du fichier de préparation de livraison sur la période." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Indépendant des co" & _
                "mmandes en cours de visualisation)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.btPrepareShip.UseVisualStyleBackColor = True
        '
        'btRemb
        '
        Me.btRemb.Location = New System.Drawing.Point(128, 372)
        Me.btRemb.Name = "btRemb"
        Me.btRemb.Size = New System.Drawing.Size(158, 24)
        Me.btRemb.TabIndex = 9
        Me.btRemb.Text = "Remboursement suite à retour"
        Me.tTip.SetToolTip(Me.btRemb, "Envoi d'une demande de remboursement à la place de marché pour les commandes cochées")
        Me.btRemb.UseVisualStyleBackColor = True
        '
        'btCancelShip
        '
        Me.btCancelShip.Location = New System.Drawing.Point(292, 372)
        Me.btCancelShip.Name = "btCancelShip"
        Me.btCancelShip.Size = New System.Drawing.Size(102, 24)
        Me.btCancelShip.TabIndex = 10
        Me.btCancelShip.Text = "Annuler vte Syvoza"
        Me.tTip.SetToolTip(Me.btCancelShip, "Livraison impossible pour les commandes cochées")
        Me.btCancelShip.UseVisualStyleBackColor = True
        '
        'btDelete
        '
        Me.btDelete.Location = New System.Drawing.Point(400, 372)
        Me.btDelete.Name = "btDelete"
        Me.btDelete.Size = New System.Drawing.Size(102, 24)
        Me.btDelete.TabIndex = 11
        Me.btDelete.Text = "Effacer"
        Me.tTip.SetToolTip(Me.btDelete, "Effacement d'une commande suite à une erreur du programme !")
        Me.btDelete.UseVisualStyleBackColor = True
        '
        'frmLengowCmd
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(699, 428)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(707, 457)
        Me.Name = "frmLengowCmd"
        Me.Text = "Commandes Lengow"
        Me.gbResult.ResumeLayout(False)
        CType(Me.fgResult, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.szDialog, System.ComponentModel.ISupportInitialize).EndInit()
        Me.szDialog.ResumeLayout(False)
        Me.szDialog.PerformLayout()
        CType(Me.C1StatusBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ucDatesN As Syvoza.slCommun.ucDateRange
    Friend WithEvents chkToDeliver As System.Windows.Forms.CheckBox
    Friend WithEvents btPrepareShip As System.Windows.Forms.Button
    Friend WithEvents btRemb As System.Windows.Forms.Button
    Friend WithEvents btCancelShip As System.Windows.Forms.Button
    Friend WithEvents btDelete As System.Windows.Forms.Button
End Class
