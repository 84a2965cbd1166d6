''' <summary>
''' Copies a sequence of T into a DataTable: one column per public property and field of T.
''' </summary>
Public Class ObjectShredder(Of T)
    Private ReadOnly fields As FieldInfo() = GetType(T).GetFields()
    Private ReadOnly properties As PropertyInfo() = GetType(T).GetProperties()

    ''' <summary>
    ''' Fills table, or a new table when it is Nothing, adding the columns it lacks. Without options
    ''' each row is added and accepted.
    ''' </summary>
    Public Function Shred(ByVal source As IEnumerable(Of T), ByVal table As DataTable, ByVal options As LoadOption?) As DataTable
        If table Is Nothing Then table = New DataTable(GetType(T).Name)
        For Each f In fields
            If Not table.Columns.Contains(f.Name) Then table.Columns.Add(f.Name, If(Nullable.GetUnderlyingType(f.FieldType), f.FieldType))
        Next
        For Each p In properties
            If Not table.Columns.Contains(p.Name) Then table.Columns.Add(p.Name, If(Nullable.GetUnderlyingType(p.PropertyType), p.PropertyType))
        Next

        table.BeginLoadData()
        For Each item In source
            Dim values(table.Columns.Count - 1) As Object
            For Each f In fields
                values(table.Columns(f.Name).Ordinal) = f.GetValue(item)
            Next
            For Each p In properties
                values(table.Columns(p.Name).Ordinal) = p.GetValue(item, Nothing)
            Next
            If options.HasValue Then
                table.LoadDataRow(values, options.Value)
            Else
                table.LoadDataRow(values, True)
            End If
        Next
        table.EndLoadData()
        Return table
    End Function
End Class
