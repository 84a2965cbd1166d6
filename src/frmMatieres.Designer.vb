<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
 Partial Class frmMatieres
    Inherits Syvoza.slBase.frmBaseDlg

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
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.MatiereDataGridView = New System.Windows.Forms.DataGridView()
        Me.id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Matiere = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MatiereBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.btCancel = New System.Windows.Forms.Button()
        Me.btOk = New System.Windows.Forms.Button()
        CType(Me.MatiereDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MatiereBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MatiereDataGridView
        '
        Me.MatiereDataGridView.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.MatiereDataGridView.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.MatiereDataGridView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MatiereDataGridView.AutoGenerateColumns = False
        Me.MatiereDataGridView.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.MatiereDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.MatiereDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.id, Me.Matiere})
        Me.MatiereDataGridView.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.MatiereDataGridView.DataSource = Me.MatiereBindingSource
        Me.MatiereDataGridView.Location = New System.Drawing.Point(12, 12)
        Me.MatiereDataGridView.Name = "MatiereDataGridView"
        Me.MatiereDataGridView.Size = New System.Drawing.Size(529, 354)
        Me.MatiereDataGridView.TabIndex = 7
        '
        'id
        '
        Me.id.DataPropertyName = "id"
        Me.id.HeaderText = "Id"
        Me.id.Name = "id"
        Me.id.Visible = False
        Me.id.Width = 41
        '
        'Matiere
        '
        Me.Matiere.DataPropertyName = "matiere"
        Me.Matiere.HeaderText = "Matière"
        Me.Matiere.Name = "Matiere"
        Me.Matiere.Width = 67
        '
        'MatiereBindingSource
        '
        Me.MatiereBindingSource.AllowNew = True
        '
        'btCancel
        '
        Me.btCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.Location = New System.Drawing.Point(386, 372)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(74, 22)
        Me.btCancel.TabIndex = 9
        Me.btCancel.Text = "Annuler"
        Me.btCancel.UseVisualStyleBackColor = True
        '
        'btOk
        '
        Me.btOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btOk.Location = New System.Drawing.Point(466, 372)
        Me.btOk.Name = "btOk"
        Me.btOk.Size = New System.Drawing.Size(74, 22)
        Me.btOk.TabIndex = 10
        Me.btOk.Text = "Valider"
        Me.btOk.UseVisualStyleBackColor = True
        '
        'frmMatieres
        '
        Me.AcceptButton = Me.btOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(553, 406)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btOk)
        Me.Controls.Add(Me.MatiereDataGridView)
        Me.Name = "frmMatieres"
        Me.Text = "Matières"
        Me.VisualStyleHolder = C1.Win.C1Ribbon.VisualStyle.Office2010Black
        CType(Me.MatiereDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MatiereBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MatiereDataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents MatiereBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents btOk As System.Windows.Forms.Button
    Friend WithEvents id As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Matiere As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
