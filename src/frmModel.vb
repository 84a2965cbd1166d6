Imports Syvoza.slConnect
Imports extLengowProcess

Public Class frmModel

  Private db As dcLengowDataContext

  Public Sub New()
    Me.InitializeComponent()

    Me.db = New dcLengowDataContext(gTxMgr.cx)

    '// catégorie
    Dim catQuery = From c In db.Categories Where c.id <> 0 Order By c.nom _
                        Select New With {c.id, c.nom}

    Me.CategBindingSource.DataSource = catQuery

    Me.cbCateg.ValueMember = "id"
    Me.cbCateg.DisplayMember = "nom"

    '// founrisseurs
    Dim fournQuery = From f In db.FournMags Where f.type = 1 Order By f.raison_sociale _
                   Select New With {f.id, .raison_sociale = f.raison_sociale}

    Me.FournBindingSource.DataSource = fournQuery

    Me.cbFourn.ValueMember = "id"
    Me.cbFourn.DisplayMember = "raison_sociale"

    '// listes des matières
    Dim matQuery = (From m In db.MS_Matieres Order By m.matiere).ToDictionary(Function(f) f.id, Function(f) f.matiere).ToList()

    ' Key 0 stands for no material; in SaveCurrentRow, key 0 with an empty description means no
    ' record: the existing one is deleted and none is created.
    matQuery.Insert(0, New KeyValuePair(Of Integer, String)(0, "<Aucun>"))

    Me.MatiereBindingSource.DataSource = matQuery

    Me.cbMatiere.ValueMember = "key"
    Me.cbMatiere.DisplayMember = "value"

    AddHandler Me.btFilterModel.Click, AddressOf Me.btFilterModel_Click
  End Sub

  ''' <summary>
  ''' Lists the models of the ticked category and supplier, then loads the first row's record.
  ''' </summary>
  Private Sub btFilterModel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Dim modQuery = From m In db.Models
                   Join c In db.Categories On m.idCateg Equals c.id
                   Join sc In db.Categories On m.idSCateg Equals sc.id
                   Join f In db.FournMags On m.idFourn Equals f.id
                   Where (Not Me.chkCateg.Checked OrElse m.idCateg = CInt(Me.cbCateg.SelectedValue)) AndAlso
                         (Not Me.chkFourn.Checked OrElse m.idFourn = CInt(Me.cbFourn.SelectedValue))
                   Order By m.nom
                   Select New With {.idMod = m.id, .fourn = f.raison_sociale, .cat = c.nom, .scat = sc.nom, .model = m.nom}

    Me.isInitialized = False
    Me.ModelDataGridView.DataSource = Nothing
    Me.ModelBindingSource.DataSource = modQuery.ToList()
    Me.ModelDataGridView.DataSource = Me.ModelBindingSource
    Me.currentRow = -1
    Me.isInitialized = True

    If Me.ModelDataGridView.Rows.Count > 0 Then
      Me.ModelDataGridView_RowEnter(Me.ModelDataGridView, New System.Windows.Forms.DataGridViewCellEventArgs(0, 0))
    End If
  End Sub

  ''' <summary>
  ''' The button's DialogResult closes the dialog after this handler, so this is the last save.
  ''' </summary>
  Private Sub btOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOk.Click
    '// sauvegarde de la ligne courante pour la dernier fois
    Me.SaveCurrentRow()
  End Sub

  ''' <summary>
  ''' Saves only when the grid has focus, so the arrow and Tab keys save the row, while row changes
  ''' made by rebinding the grid do not.
  ''' </summary>
  Private Sub ModelDataGridView_RowLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles ModelDataGridView.RowLeave
    '// sauvegarde de la ligne précédente lorsque l'utilisateur valide par Tab ou par flèches
    If Not Me.ModelDataGridView.Focused Then Exit Sub

    Me.SaveCurrentRow()
  End Sub

  Private Sub SaveCurrentRow()
    ' An empty grid, or a row whose record could not be loaded, has no model to save.
    If Me.ModelDataGridView.Rows.Count = 0 OrElse Me.currentIdMod = -1 Then Exit Sub

    ' No material and no description means no record.
    Dim noRecord As Boolean = (CInt(Me.cbMatiere.SelectedValue) = 0) AndAlso (Me.tbDesc.Text.Length = 0)

    '// création

    If Me.currentMSModel Is Nothing Then

      If noRecord Then Exit Sub

      Me.currentMSModel = New MS_Model() With {
        .idMod = Me.currentIdMod,
        .idMatiere = CInt(Me.cbMatiere.SelectedValue),
        .description = Me.tbDesc.Text
        }

      Me.db.MS_Models.InsertOnSubmit(Me.currentMSModel)

      '// suppression

    ElseIf noRecord Then

      Me.db.MS_Models.DeleteOnSubmit(Me.currentMSModel)

      '// mise à jour

    Else

      Me.currentMSModel.idMatiere = CInt(Me.cbMatiere.SelectedValue)
      Me.currentMSModel.description = Me.tbDesc.Text

    End If

    Me.db.SubmitChanges()
  End Sub

  Private isInitialized As Boolean = False

  Private Sub ModelDataGridView_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles ModelDataGridView.RowEnter

    If Me.isInitialized = False Then Exit Sub
    ' Re-entering the same row keeps the unsaved material and description instead of reloading
    ' them from the database.
    If Me.currentRow = e.RowIndex Then Exit Sub

    Try

      Me.currentRow = e.RowIndex
      Me.currentIdMod = CType(Me.ModelDataGridView.Item("idMod", e.RowIndex).Value, Integer)

      ' The record stays tracked by this data context, so the field changes in SaveCurrentRow are
      ' written by SubmitChanges.
      Me.currentMSModel = (From f In Me.db.MS_Models Where f.idMod = Me.currentIdMod).FirstOrDefault()

      If Me.currentMSModel Is Nothing Then

        Me.cbMatiere.SelectedValue = 0
        Me.tbDesc.Text = ""

      Else

        Me.cbMatiere.SelectedValue = Me.currentMSModel.idMatiere
        Me.tbDesc.Text = Me.currentMSModel.description

      End If

    Catch ex As Exception
      Me.currentIdMod = -1
      Syvoza.slTools.SyvozaMessage.Show("Erreur de lecture du modèle: " & ex.Message, "Lengow")
      Exit Sub
    End Try
  End Sub

  Private currentRow As Integer = -1
  Private currentIdMod As Integer = -1
  Private currentMSModel As MS_Model = Nothing

End Class
