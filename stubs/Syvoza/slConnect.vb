' Stand-in for the host's libraries (Syvoza.slConnect): the connection to the shop's database.

Namespace slConnect
    Public Module defs
        Public gDBConfigMgr As New cDBConfigMgr
        Public gTxMgr As New cTxMgr
    End Module

    Public Class cDBConfigMgr
        ''' <summary>
        ''' From the setting Database of the program's .config, beside the program.
        ''' </summary>
        Public Property cxString As String = "Data Source=" & IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, If(ConfigurationManager.AppSettings("Database"), "syvoza.sdf"))
    End Class

    Public Class cTxMgr
        ''' <summary>
        ''' A new connection to the shop's database, not opened.
        ''' </summary>
        Public ReadOnly Property cx As IDbConnection
            Get
                Dim cnn As DbConnection = DbProviderFactories.GetFactory("System.Data.SqlServerCe.3.5").CreateConnection()
                cnn.ConnectionString = gDBConfigMgr.cxString
                Return cnn
            End Get
        End Property
    End Class
End Namespace
