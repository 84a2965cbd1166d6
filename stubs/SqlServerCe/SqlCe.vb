' Stand-in for SQL Server (Compact), which can't be had here: LINQ to SQL takes a connection string
' whose data source ends in .sdf for SQL Server CE and asks DbProviderFactories for the invariant
' System.Data.SqlServerCe.3.5. These classes hand everything on to SQLite (Mono.Data.Sqlite), with
' the rewrites that SQLite needs of the SQL that LINQ to SQL writes.

Public NotInheritable Class SqlCeProviderFactory
    Inherits DbProviderFactory

    Public Shared ReadOnly Instance As New SqlCeProviderFactory()

    ''' <summary>
    ''' Only connections come from this factory, and the other Create methods keep the base class's
    ''' Nothing, while the real SQL Server CE factory also makes commands, parameters and the like.
    ''' </summary>
    Public Overrides Function CreateConnection() As DbConnection
        Return New SqlCeConnection()
    End Function
End Class

Public Class SqlCeConnection
    Inherits DbConnection

    Friend ReadOnly Inner As New SqliteConnection()
    Private cxString As String

    ''' <summary>
    ''' SQLite lets one connection read several results at once, which LINQ to SQL reads here.
    ''' </summary>
    Public Overrides Property ConnectionString As String
        Get
            ' Gives back the string that was set plus MultipleActiveResultSets=True, while the
            ' real connection returns the string exactly as it was set.
            Return cxString & ";MultipleActiveResultSets=True"
        End Get
        Set(ByVal value As String)
            cxString = value
            Dim builder As New DbConnectionStringBuilder With {.ConnectionString = value}
            ' Only Data Source is passed on to SQLite, so any other key of the string, such as a
            ' password, is dropped, where the real connection would apply it.
            Inner.ConnectionString = "Data Source=" & CStr(builder("Data Source")) & ";Version=3"
        End Set
    End Property
    Public Overrides ReadOnly Property Database As String
        Get
            Return Inner.Database
        End Get
    End Property
    Public Overrides ReadOnly Property DataSource As String
        Get
            Return Inner.DataSource
        End Get
    End Property
    Public Overrides ReadOnly Property ServerVersion As String
        Get
            ' A fixed value, while the real connection reports the version of the engine it runs
            ' on.
            Return "3.5.0"
        End Get
    End Property
    Public Overrides ReadOnly Property State As ConnectionState
        Get
            Return Inner.State
        End Get
    End Property
    Public Overrides Sub ChangeDatabase(ByVal databaseName As String)
        Inner.ChangeDatabase(databaseName)
    End Sub
    Public Overrides Sub Close()
        Inner.Close()
    End Sub
    Public Overrides Sub Open()
        Inner.Open()
    End Sub
    Protected Overrides Function BeginDbTransaction(ByVal isolationLevel As IsolationLevel) As DbTransaction
        Return New SqlCeTransaction(Me, Inner.BeginTransaction())
    End Function
    Protected Overrides Function CreateDbCommand() As DbCommand
        Return New SqlCeCommand() With {.Connection = Me}
    End Function
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then Inner.Dispose()
        MyBase.Dispose(disposing)
    End Sub
End Class

Public Class SqlCeTransaction
    Inherits DbTransaction

    Private ReadOnly cnn As SqlCeConnection
    Friend ReadOnly Inner As SqliteTransaction

    Friend Sub New(ByVal connection As SqlCeConnection, ByVal transaction As SqliteTransaction)
        cnn = connection
        Inner = transaction
    End Sub
    Protected Overrides ReadOnly Property DbConnection As DbConnection
        Get
            Return cnn
        End Get
    End Property
    Public Overrides ReadOnly Property IsolationLevel As IsolationLevel
        Get
            Return Inner.IsolationLevel
        End Get
    End Property
    Public Overrides Sub Commit()
        Inner.Commit()
    End Sub
    Public Overrides Sub Rollback()
        Inner.Rollback()
    End Sub
End Class

Public Class SqlCeCommand
    Inherits DbCommand

    Private ReadOnly Inner As New SqliteCommand()
    Private cnn As SqlCeConnection
    Private tx As SqlCeTransaction

    Public Overrides Property CommandText As String
    Public Overrides Property CommandTimeout As Integer
    Public Overrides Property CommandType As CommandType
    Public Overrides Property DesignTimeVisible As Boolean
    Public Overrides Property UpdatedRowSource As UpdateRowSource

    Protected Overrides Property DbConnection As DbConnection
        Get
            Return cnn
        End Get
        Set(ByVal value As DbConnection)
            cnn = CType(value, SqlCeConnection)
        End Set
    End Property
    Protected Overrides Property DbTransaction As DbTransaction
        Get
            Return tx
        End Get
        Set(ByVal value As DbTransaction)
            tx = CType(value, SqlCeTransaction)
        End Set
    End Property
    Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
        Get
            Return Inner.Parameters
        End Get
    End Property

    Public Overrides Sub Cancel()
        Inner.Cancel()
    End Sub
    ''' <summary>
    ''' Does nothing, while the real command prepares the statement on the data source.
    ''' </summary>
    Public Overrides Sub Prepare()
    End Sub
    Protected Overrides Function CreateDbParameter() As DbParameter
        Return New SqliteParameter()
    End Function

    ''' <summary>
    ''' Readies the SQLite command: SQLite's forms of TOP and @@IDENTITY, and dates as sortable text.
    ''' </summary>
    Private Function Ready() As SqliteCommand
        Dim sql As String = CommandText
        Dim top As Match = Regex.Match(sql, "^SELECT TOP \((\d+)\) ", RegexOptions.IgnoreCase)
        ' The text is rewritten before it runs, where the real command runs it as written: SELECT
        ' TOP (1) x FROM t becomes SELECT x FROM t LIMIT 1.
        If top.Success Then sql = "SELECT " & sql.Substring(top.Length) & " LIMIT " & top.Groups(1).Value
        sql = Regex.Replace(sql, "CONVERT\(Int,\s*@@IDENTITY\)", "last_insert_rowid()", RegexOptions.IgnoreCase)
        For Each p As SqliteParameter In Inner.Parameters
            ' Date and Decimal values are replaced in the parameter collection itself, so a caller
            ' that reads them after the run sees text or Double, while the real command leaves
            ' them as set.
            If TypeOf p.Value Is Date Then p.Value = CDate(p.Value).ToString("yyyy-MM-dd HH:mm:ss")
            If TypeOf p.Value Is Decimal Then p.Value = CDbl(p.Value)
        Next
        Inner.CommandText = sql
        Inner.Connection = cnn.Inner
        Inner.Transaction = If(tx Is Nothing, Nothing, tx.Inner)
        Return Inner
    End Function

    Public Overrides Function ExecuteNonQuery() As Integer
        Return Ready().ExecuteNonQuery()
    End Function
    Public Overrides Function ExecuteScalar() As Object
        Return Ready().ExecuteScalar()
    End Function
    Protected Overrides Function ExecuteDbDataReader(ByVal behavior As CommandBehavior) As DbDataReader
        Return New SqlCeDataReader(Ready().ExecuteReader(behavior))
    End Function
End Class

''' <summary>
''' SQLite keeps few types: each typed read converts what it holds to the type asked for.
''' </summary>
Public Class SqlCeDataReader
    Inherits DbDataReader

    Private ReadOnly Inner As SqliteDataReader

    Friend Sub New(ByVal reader As SqliteDataReader)
        Inner = reader
    End Sub

    Default Public Overrides ReadOnly Property Item(ByVal ordinal As Integer) As Object
        Get
            Return GetValue(ordinal)
        End Get
    End Property
    Default Public Overrides ReadOnly Property Item(ByVal name As String) As Object
        Get
            Return GetValue(GetOrdinal(name))
        End Get
    End Property
    Public Overrides ReadOnly Property Depth As Integer
        Get
            Return Inner.Depth
        End Get
    End Property
    Public Overrides ReadOnly Property FieldCount As Integer
        Get
            Return Inner.FieldCount
        End Get
    End Property
    Public Overrides ReadOnly Property HasRows As Boolean
        Get
            Return Inner.HasRows
        End Get
    End Property
    Public Overrides ReadOnly Property IsClosed As Boolean
        Get
            Return Inner.IsClosed
        End Get
    End Property
    Public Overrides ReadOnly Property RecordsAffected As Integer
        Get
            Return Inner.RecordsAffected
        End Get
    End Property

    Public Overrides Function GetValue(ByVal ordinal As Integer) As Object
        Return Inner.GetValue(ordinal)
    End Function
    Public Overrides Function GetBoolean(ByVal ordinal As Integer) As Boolean
        Return Convert.ToBoolean(GetValue(ordinal))
    End Function
    Public Overrides Function GetByte(ByVal ordinal As Integer) As Byte
        Return Convert.ToByte(GetValue(ordinal))
    End Function
    Public Overrides Function GetBytes(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer() As Byte, ByVal bufferOffset As Integer, ByVal length As Integer) As Long
        Return Inner.GetBytes(ordinal, dataOffset, buffer, bufferOffset, length)
    End Function
    Public Overrides Function GetChar(ByVal ordinal As Integer) As Char
        Return Convert.ToChar(GetValue(ordinal))
    End Function
    Public Overrides Function GetChars(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer() As Char, ByVal bufferOffset As Integer, ByVal length As Integer) As Long
        Return Inner.GetChars(ordinal, dataOffset, buffer, bufferOffset, length)
    End Function
    Public Overrides Function GetDataTypeName(ByVal ordinal As Integer) As String
        Return Inner.GetDataTypeName(ordinal)
    End Function
    Public Overrides Function GetDateTime(ByVal ordinal As Integer) As Date
        Return Convert.ToDateTime(GetValue(ordinal), Globalization.CultureInfo.InvariantCulture)
    End Function
    Public Overrides Function GetDecimal(ByVal ordinal As Integer) As Decimal
        Return Convert.ToDecimal(GetValue(ordinal), Globalization.CultureInfo.InvariantCulture)
    End Function
    Public Overrides Function GetDouble(ByVal ordinal As Integer) As Double
        Return Convert.ToDouble(GetValue(ordinal), Globalization.CultureInfo.InvariantCulture)
    End Function
    Public Overrides Function GetFieldType(ByVal ordinal As Integer) As Type
        Return Inner.GetFieldType(ordinal)
    End Function
    Public Overrides Function GetFloat(ByVal ordinal As Integer) As Single
        Return Convert.ToSingle(GetValue(ordinal), Globalization.CultureInfo.InvariantCulture)
    End Function
    Public Overrides Function GetGuid(ByVal ordinal As Integer) As Guid
        Return Inner.GetGuid(ordinal)
    End Function
    Public Overrides Function GetInt16(ByVal ordinal As Integer) As Short
        Return Convert.ToInt16(GetValue(ordinal))
    End Function
    Public Overrides Function GetInt32(ByVal ordinal As Integer) As Integer
        Return Convert.ToInt32(GetValue(ordinal))
    End Function
    Public Overrides Function GetInt64(ByVal ordinal As Integer) As Long
        Return Convert.ToInt64(GetValue(ordinal))
    End Function
    Public Overrides Function GetName(ByVal ordinal As Integer) As String
        Return Inner.GetName(ordinal)
    End Function
    Public Overrides Function GetOrdinal(ByVal name As String) As Integer
        Return Inner.GetOrdinal(name)
    End Function
    Public Overrides Function GetString(ByVal ordinal As Integer) As String
        Return Convert.ToString(GetValue(ordinal), Globalization.CultureInfo.InvariantCulture)
    End Function
    Public Overrides Function GetValues(ByVal values() As Object) As Integer
        Return Inner.GetValues(values)
    End Function
    Public Overrides Function IsDBNull(ByVal ordinal As Integer) As Boolean
        Return Inner.IsDBNull(ordinal)
    End Function
    Public Overrides Function NextResult() As Boolean
        Return Inner.NextResult()
    End Function
    Public Overrides Function Read() As Boolean
        Return Inner.Read()
    End Function
    Public Overrides Function GetEnumerator() As IEnumerator
        Return CType(Inner, IEnumerable).GetEnumerator()
    End Function
    Public Overrides Sub Close()
        Inner.Close()
    End Sub
End Class
