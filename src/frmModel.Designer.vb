<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmModel
    Inherits System.Windows.Forms.Form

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
        Me.ModelBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.ModelDataGridView = New System.Windows.Forms.DataGridView()
        Me.idMod = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Fourn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Catégorie = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SCat = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Model = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MatiereBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.cbCateg = New System.Windows.Forms.ComboBox()
        Me.CategBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.btFilterModel = New System.Windows.Forms.Button()
        Me.chkCateg = New System.Windows.Forms.CheckBox()
        Me.cbFourn = New System.Windows.Forms.ComboBox()
        Me.FournBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.chkFourn = New System.Windows.Forms.CheckBox()
        Me.btOk = New System.Windows.Forms.Button()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cbMatiere = New System.Windows.Forms.ComboBox()
        Me.lbl1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tbDesc = New System.Windows.Forms.TextBox()
        CType(Me.ModelBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ModelDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MatiereBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CategBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FournBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ModelBindingSource
        '
        Me.ModelBindingSource.AllowNew = False
        '
        'ModelDataGridView
        '
        Me.ModelDataGridView.AllowUserToAddRows = False
        Me.ModelDataGridView.AllowUserToDeleteRows = False
        Me.ModelDataGridView.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ModelDataGridView.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.ModelDataGridView.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ModelDataGridView.AutoGenerateColumns = False
        Me.ModelDataGridView.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.ModelDataGridView.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ModelDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.ModelDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.idMod, Me.Fourn, Me.Catégorie, Me.SCat, Me.Model})
        Me.ModelDataGridView.DataSource = Me.ModelBindingSource
        Me.ModelDataGridView.Location = New System.Drawing.Point(1, 63)
        Me.ModelDataGridView.MultiSelect = False
        Me.ModelDataGridView.Name = "ModelDataGridView"
        Me.ModelDataGridView.ReadOnly = True
        Me.ModelDataGridView.RowHeadersVisible = False
        Me.ModelDataGridView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.ModelDataGridView.Size = New System.Drawing.Size(561, 331)
        Me.ModelDataGridView.TabIndex = 6
        '
        'idMod
        '
        Me.idMod.DataPropertyName = "idMod"
        Me.idMod.HeaderText = "idMod"
        Me.idMod.Name = "idMod"
        Me.idMod.ReadOnly = True
        Me.idMod.Visible = False
        Me.idMod.Width = 61
        '
        'Fourn
        '
        Me.Fourn.DataPropertyName = "fourn"
        Me.Fourn.HeaderText = "Fournisseur"
        Me.Fourn.Name = "Fourn"
        Me.Fourn.ReadOnly = True
        Me.Fourn.Width = 86
        '
        'Catégorie
        '
        Me.Catégorie.DataPropertyName = "cat"
        Me.Catégorie.HeaderText = "Catégorie"
        Me.Catégorie.Name = "Catégorie"
        Me.Catégorie.ReadOnly = True
        Me.Catégorie.Width = 77
        '
        'SCat
        '
        Me.SCat.DataPropertyName = "scat"
        Me.SCat.HeaderText = "Sous Catég."
        Me.SCat.Name = "SCat"
        Me.SCat.ReadOnly = True
        Me.SCat.Width = 90
        '
        'Model
        '
        Me.Model.DataPropertyName = "model"
        Me.Model.HeaderText = "Modèle"
        Me.Model.Name = "Model"
        Me.Model.ReadOnly = True
        Me.Model.Width = 67
        '
        'MatiereBindingSource
        '
        Me.MatiereBindingSource.AllowNew = False
        Me.MatiereBindingSource.Sort = ""
        '
        'cbCateg
        '
        Me.cbCateg.DataSource = Me.CategBindingSource
        Me.cbCateg.DisplayMember = "Id"
        Me.cbCateg.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbCateg.FormattingEnabled = True
        Me.cbCateg.Location = New System.Drawing.Point(88, 19)
        Me.cbCateg.Name = "cbCateg"
        Me.cbCateg.Size = New System.Drawing.Size(171, 21)
        Me.cbCateg.TabIndex = 1
        '
        'CategBindingSource
        '
        Me.CategBindingSource.AllowNew = False
        '
        'btFilterModel
        '
        Me.btFilterModel.Location = New System.Drawing.Point(583, 19)
        Me.btFilterModel.Name = "btFilterModel"
        Me.btFilterModel.Size = New System.Drawing.Size(158, 34)
        Me.btFilterModel.TabIndex = 4
        Me.btFilterModel.Text = "Afficher les modèles"
        Me.btFilterModel.UseVisualStyleBackColor = True
        '
        'chkCateg
        '
        Me.chkCateg.AutoSize = True
        Me.chkCateg.Location = New System.Drawing.Point(11, 21)
        Me.chkCateg.Name = "chkCateg"
        Me.chkCateg.Size = New System.Drawing.Size(71, 17)
        Me.chkCateg.TabIndex = 0
        Me.chkCateg.Text = "Catégorie"
        Me.chkCateg.UseVisualStyleBackColor = True
        '
        'cbFourn
        '
        Me.cbFourn.DataSource = Me.FournBindingSource
        Me.cbFourn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbFourn.FormattingEnabled = True
        Me.cbFourn.Location = New System.Drawing.Point(363, 19)
        Me.cbFourn.Name = "cbFourn"
        Me.cbFourn.Size = New System.Drawing.Size(176, 21)
        Me.cbFourn.TabIndex = 3
        '
        'FournBindingSource
        '
        Me.FournBindingSource.AllowNew = False
        '
        'chkFourn
        '
        Me.chkFourn.AutoSize = True
        Me.chkFourn.Location = New System.Drawing.Point(277, 21)
        Me.chkFourn.Name = "chkFourn"
        Me.chkFourn.Size = New System.Drawing.Size(80, 17)
        Me.chkFourn.TabIndex = 2
        Me.chkFourn.Text = "Fournisseur"
        Me.chkFourn.UseVisualStyleBackColor = True
        '
        'btOk
        '
        Me.btOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btOk.Location = New System.Drawing.Point(693, 400)
        Me.btOk.Name = "btOk"
        Me.btOk.Size = New System.Drawing.Size(74, 22)
        Me.btOk.TabIndex = 8
        Me.btOk.Text = "Fermer"
        Me.btOk.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cbFourn)
        Me.GroupBox1.Controls.Add(Me.cbCateg)
        Me.GroupBox1.Controls.Add(Me.chkCateg)
        Me.GroupBox1.Controls.Add(Me.chkFourn)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(545, 49)
        Me.GroupBox1.TabIndex = 10
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Filtrage"
        '
        'cbMatiere
        '
        Me.cbMatiere.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbMatiere.DataSource = Me.MatiereBindingSource
        Me.cbMatiere.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbMatiere.FormattingEnabled = True
        Me.cbMatiere.Location = New System.Drawing.Point(568, 79)
        Me.cbMatiere.Name = "cbMatiere"
        Me.cbMatiere.Size = New System.Drawing.Size(199, 21)
        Me.cbMatiere.TabIndex = 11
        '
        'lbl1
        '
        Me.lbl1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl1.AutoSize = True
        Me.lbl1.Location = New System.Drawing.Point(568, 63)
        Me.lbl1.Name = "lbl1"
        Me.lbl1.Size = New System.Drawing.Size(42, 13)
        Me.lbl1.TabIndex = 12
        Me.lbl1.Text = "Matière"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(568, 117)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 13)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "Description"
        '
        'tbDesc
        '
        Me.tbDesc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbDesc.Location = New System.Drawing.Point(568, 133)
        Me.tbDesc.MaxLength = 250
        Me.tbDesc.Multiline = True
        Me.tbDesc.Name = "tbDesc"
        Me.tbDesc.Size = New System.Drawing.Size(199, 173)
        Me.tbDesc.TabIndex = 14
        '
        'frmModel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(779, 428)
        Me.Controls.Add(Me.tbDesc)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lbl1)
        Me.Controls.Add(Me.cbMatiere)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btOk)
        Me.Controls.Add(Me.btFilterModel)
        Me.Controls.Add(Me.ModelDataGridView)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(790, 466)
        Me.Name = "frmModel"
        Me.ShowIcon = False
        Me.Text = "Edition des modèles"
        CType(Me.ModelBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ModelDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MatiereBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CategBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FournBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ModelBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents ModelDataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents cbCateg As System.Windows.Forms.ComboBox
    Friend WithEvents CategBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents btFilterModel As System.Windows.Forms.Button
    Friend WithEvents chkCateg As System.Windows.Forms.CheckBox
    Friend WithEvents cbFourn As System.Windows.Forms.ComboBox
    Friend WithEvents FournBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents chkFourn As System.Windows.Forms.CheckBox
    Friend WithEvents btOk As System.Windows.Forms.Button
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents MatiereBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents idMod As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Fourn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Catégorie As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SCat As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Model As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cbMatiere As System.Windows.Forms.ComboBox
    Friend WithEvents lbl1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tbDesc As System.Windows.Forms.TextBox
End Class
