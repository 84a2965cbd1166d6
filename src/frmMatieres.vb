' Binds every MS_Matieres row for editing and writes changed rows back when OK is clicked.
Imports Syvoza.slConnect
Imports Syvoza.slBase
Imports extLengowProcess

Public Class frmMatieres
    Inherits frmBaseDlg

    ''' <summary>
    ''' Kept for the form's lifetime so SubmitChanges sees edits to the entities it loaded.
    ''' </summary>
    Dim db As dcLengowDataContext

    Public Sub New()
        InitializeComponent()

        db = New dcLengowDataContext(gTxMgr.cx)

        Dim qry = From m In db.MS_Matieres _
                 Select m

        MatiereBindingSource.DataSource = qry
    End Sub

    Private Sub btOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOk.Click
        '-- on sauvegarde 
        Validate()
        ' Runs after Validate so the focused control's pending edit reaches its entity first.
        db.SubmitChanges()
    End Sub
End Class
