' Provides the module entry points for the Lengow integration: initialisation, menu registration,
' update files and one Shared Sub per menu action. Each action either opens a dialog or calls into
' extLengowProcess, cCommand or cOperations, and reports through SyvozaMessage. InitModule loads
' the Lengow data from the configured connection and creates the working folders.
Imports Syvoza
Imports Syvoza.slTools
Public Class frmDetail
    Public Shared Sub InitModule()

        extLengowProcess.defs.InitLengowData(slConnect.defs.gDBConfigMgr.cxString)

        ' Delivery is created only when the Lengow folder is missing as well. If Lengow already
        ' exists, a missing Delivery subfolder is not created.
        If Not My.Computer.FileSystem.DirectoryExists(Application.StartupPath & "\Lengow") Then
            My.Computer.FileSystem.CreateDirectory(Application.StartupPath & "\Lengow")
            My.Computer.FileSystem.CreateDirectory(Application.StartupPath & "\Lengow\Delivery")
        End If


    End Sub
    ''' <summary>
    ''' The fourth argument of each entry matches the name of a Shared Sub in this class, except
    ''' UpdateExtModule. The two-argument entries carry only the tab and the group.
    ''' </summary>
    Public Shared Sub AddMenuItems(buttons As List(Of Syvoza.slBase.extDefs.cMenuDest))
        buttons.Add(New Syvoza.slBase.extDefs.cMenuDest("rbTabFiches", "Lengow", "Envoi catalogue", "Catalogue"))
        buttons.Add(New Syvoza.slBase.extDefs.cMenuDest("rbTabFiches", "Lengow", "Reception Commandes", "Commandes"))
        buttons.Add(New Syvoza.slBase.extDefs.cMenuDest("rbTabFiches", "Lengow", "Confirmation livraison", "Livraison"))
        buttons.Add(New Syvoza.slBase.extDefs.cMenuDest("rbTabFiches", "Lengow", "Visualisation", "Recherche"))
        buttons.Add(New Syvoza.slBase.extDefs.cMenuDest("rbTabFiches", "Lengow"))
        buttons.Add(New Syvoza.slBase.extDefs.cMenuDest("rbTabFiches", "Lengow", "Modèles", "Modeles", Nothing, "Entrée des informations des modèles"))
        buttons.Add(New Syvoza.slBase.extDefs.cMenuDest("rbTabFiches", "Lengow", "Matières", "Matieres"))
        buttons.Add(New Syvoza.slBase.extDefs.cMenuDest("rbTabFiches", "Lengow", "Options", "Options"))
        buttons.Add(New Syvoza.slBase.extDefs.cMenuDest("rbTabFiches", "Lengow"))
        buttons.Add(New Syvoza.slBase.extDefs.cMenuDest("rbTabFiches", "Lengow", "Mise à jour", "UpdateExtModule", My.Resources.update_32, "Mise à jour du module"))

    End Sub
    Public Shared Sub AddModuleAssociatedFiles(ByRef associatedFiles As List(Of Syvoza.slBase.extDefs.cExtModuleAssociatedFile))

        ' Registers extLengowProcess.dll as a module file, with extLengowProcess.new as its
        ' destination name.
        associatedFiles.Add(New Syvoza.slBase.extDefs.cExtModuleAssociatedFile With {.sourceFile = "extLengowProcess.dll", .destFile = "extLengowProcess.new"})

    End Sub

    Public Shared Sub Modeles()
        ' The model editor opens only once at least one material exists, as checked by
        ' HasMatieres.
        If Not HasMatieres() Then
            Syvoza.slTools.SyvozaMessage.Show("Vous devez entrer des matières avant d'éditer les informations des modèles", "Lengow")
            Exit Sub
        End If
        Using frm As New frmModel
            frm.ShowDialog()
        End Using
    End Sub
    Public Shared Sub Options()
        Using frm As New frmOptions
            frm.ShowDialog()
        End Using
    End Sub
    Public Shared Sub Matieres()
        Using frm As New frmMatieres
            frm.ShowDialog()
        End Using
    End Sub

    Public Shared Sub Catalogue()
        Dim err As String = ""
        ' Generate reports failure through err, which is then shown as an error message.
        If Not extLengowProcess.cCatalog.Generate(err) Then
            Syvoza.slTools.SyvozaMessage.Show(err, "Lengow", slTools.SyvozaMessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
        Else
            Syvoza.slTools.SyvozaMessage.Show("Génération terminé avec succès", "Lengow")
        End If
    End Sub
    Public Shared Sub Commandes()

        Using frm As New frmDates
            ' Orders are processed only when the date dialog is confirmed with OK, using its
            ' date-only start and end values.
            If frm.ShowDialog = DialogResult.OK Then
                cCommand.Process(frm.StartDateN, frm.EndDateN)
            End If
        End Using

    End Sub

    Public Shared Sub Recherche()
        Using frm As New frmLengowCmd
            frm.ShowDialog()
        End Using
    End Sub
    Public Shared Sub Livraison()
        cOperations.UpdateDeliveryStatus()
    End Sub

    Private Shared Function HasMatieres() As Boolean
        Using dc As New extLengowProcess.dcLengowDataContext(slConnect.defs.gDBConfigMgr.cxString)
            ' Counts all MS_Matieres rows, and any non-zero count means materials exist.
            Return (From m In dc.MS_Matieres).Count <> 0
        End Using
    End Function
   
End Class
