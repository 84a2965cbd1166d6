<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A new sample shop database for each test, opened by the module as the host opens it, and a way
''' to answer the dialogs that a job shows.
''' </summary>
Public MustInherit Class TestShop
    Protected ReadOnly dbFile As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".sdf")

    Protected Sub New()
        SyvozaHost.frmHost.CreateDatabase(dbFile)
        Syvoza.slConnect.gDBConfigMgr.cxString = "Data Source=" & dbFile
        frmDetail.InitModule()
    End Sub

    ''' <summary>
    ''' Starts the Lengow stand-in of the tests' .config on a copy of the example orders file.
    ''' </summary>
    Protected Function StartLengow(ByRef ordersFile As String) As LengowServer.cLengowServer
        ordersFile = IO.Path.ChangeExtension(dbFile, ".xml")
        IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "orders.xml"), ordersFile)
        Dim server As New LengowServer.cLengowServer(ordersFile, New Uri(defs.LengowUrl).Port)
        Dim serving As New Threading.Thread(AddressOf server.Serve) With {.IsBackground = True}
        serving.Start()
        Return server
    End Function

    Protected Function Scalar(ByVal sql As String) As Object
        Using cnn As New SqliteConnection("Data Source=" & dbFile & ";Version=3"), cmd As New SqliteCommand(sql, cnn)
            cnn.Open()
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Protected Function Stock(ByVal idMag As Integer, ByVal idArt As Integer) As Long
        Return CLng(Scalar(String.Format("SELECT quantite FROM StockMag WHERE idMag = {0} AND idArt = {1}", idMag, idArt)))
    End Function

    Protected Function NewContext() As dcLengowDataContext
        Return New dcLengowDataContext(defs.cxString)
    End Function

    ''' <summary>
    ''' Runs job; each dialog it opens is answered: a file dialog gets fileName, the others are
    ''' closed with answer. Returns the text of each closed dialog.
    ''' </summary>
    Protected Shared Function Answering(ByVal job As Action, Optional ByVal answer As DialogResult = DialogResult.Cancel, Optional ByVal fileName As String = Nothing) As List(Of String)
        Dim seen As New List(Of String)
        Using timer As New Timer With {.Interval = 200}
            AddHandler timer.Tick, Sub()
                                       For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal).ToList()
                                           Dim box = AllControls(f).OfType(Of ComboBox)().FirstOrDefault(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                                           If fileName IsNot Nothing AndAlso box IsNot Nothing Then
                                               box.Text = fileName
                                               CType(f.AcceptButton, Button).PerformClick()
                                           Else
                                               seen.Add(f.Text & ": " & String.Join(" ", AllControls(f).Select(Function(c) c.Text)))
                                               f.DialogResult = answer
                                           End If
                                       Next
                                   End Sub
            timer.Start()
            job()
        End Using
        Return seen
    End Function

    Private Shared Function AllControls(ByVal parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    ''' <summary>
    ''' Clicks a control of a form as the user would, shown or not.
    ''' </summary>
    Protected Shared Sub Click(ByVal target As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {EventArgs.Empty})
    End Sub
End Class
