' Extension methods that turn a sequence of objects into a DataTable, both handing the work to
' ObjectShredder(Of T).Shred.
#Region " Imports "

Imports System.Runtime.CompilerServices
Imports System.Reflection
Imports System.Data.SqlClient
#End Region

Module DataSetLinqOperators
    <Extension()> _
    Public Function ToDataTable(Of T)( _
    ByVal source As IEnumerable(Of T)) As DataTable
        Return New ObjectShredder(Of T)().Shred(source, Nothing, Nothing)
    End Function
    <Extension()> _
    Public Function LoadSequence(Of T)( _
    ByVal source As IEnumerable(Of T), _
    ByVal table As DataTable, _
    ByVal options As LoadOption?) As DataTable

        ' This overload requires an existing table to load into. ToDataTable passes Nothing for
        ' both the table and the options.
        If table Is Nothing Then
            Throw New ArgumentNullException("table")
        End If

        Return New ObjectShredder(Of T)().Shred(source, table, options)

    End Function


End Module
