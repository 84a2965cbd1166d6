' Stand-in for the host program: it does the host's part for the module, no more. It sets the
' connection, makes a new database from the schema scripts when there is none, starts the module,
' shows the buttons of its menu and calls the Sub that a button names.

Public Class frmHost
    Inherits Form

    Private ReadOnly tTip As New ToolTip

    <STAThread()>
    Public Shared Sub Main()
        Application.EnableVisualStyles()
        Application.Run(New frmHost())
    End Sub

    Public Sub New()
        Text = "Syvoza"
        Size = New Size(900, 140)
        Dim dbFile As String = New Common.DbConnectionStringBuilder With {.ConnectionString = Syvoza.slConnect.gDBConfigMgr.cxString}.Item("Data Source")
        If Not IO.File.Exists(dbFile) Then CreateDatabase(dbFile)

        extLengow.frmDetail.InitModule()
        Dim buttons As New List(Of cMenuDest)
        extLengow.frmDetail.AddMenuItems(buttons)

        Dim bar As New FlowLayoutPanel With {.Dock = DockStyle.Fill}
        For Each b In buttons
            If b.action Is Nothing Then
                bar.Controls.Add(New Label With {.Width = 2, .Height = 60, .BorderStyle = BorderStyle.Fixed3D})
                Continue For
            End If
            Dim bt As New Button With {.Text = b.text, .Image = b.image, .Height = 60, .AutoSize = True,
                                       .TextImageRelation = TextImageRelation.ImageAboveText, .Tag = b.action}
            tTip.SetToolTip(bt, If(b.toolTip, b.text))
            AddHandler bt.Click, Sub(sender, e) RunAction(CStr(CType(sender, Button).Tag))
            bar.Controls.Add(bt)
        Next
        Controls.Add(bar)
    End Sub

    ''' <summary>
    ''' Calls the module's Shared Sub of that name; UpdateExtModule is the host's own.
    ''' </summary>
    Public Shared Sub RunAction(ByVal action As String)
        If action = "UpdateExtModule" Then
            UpdateExtModule()
        Else
            GetType(extLengow.frmDetail).InvokeMember(action, BindingFlags.InvokeMethod Or BindingFlags.Public Or BindingFlags.Static, Nothing, Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Copies each file that the module associates with its update.
    ''' </summary>
    Public Shared Sub UpdateExtModule()
        Dim files As New List(Of cExtModuleAssociatedFile)
        extLengow.frmDetail.AddModuleAssociatedFiles(files)
        For Each f In files
            IO.File.Copy(IO.Path.Combine(Application.StartupPath, f.sourceFile), IO.Path.Combine(Application.StartupPath, f.destFile), True)
        Next
    End Sub

    ''' <summary>
    ''' Makes the database file from the host's script and the module's.
    ''' </summary>
    Public Shared Sub CreateDatabase(ByVal dbFile As String)
        Dim dir As String = AppDomain.CurrentDomain.BaseDirectory
        Using cnn As New SqliteConnection("Data Source=" & dbFile & ";Version=3")
            cnn.Open()
            For Each script In {"syvoza.sql", "Lengow.sql"}
                Using cmd As New SqliteCommand(IO.File.ReadAllText(IO.Path.Combine(dir, script)), cnn)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub
End Class
