' Builds a small in-memory DataTable as a sample data source: two columns named by pooled strings,
' then three rows pairing a pooled text label with the numbers 0, 3 and 4.
Partial Public Class ChangeAppset1
  Inherits System.Windows.Forms.Form

  'Create sample datasource
  Private Function CreateSampleTable() As Object
    Dim dt As New DataTable
    Dim dc As DataColumn
    Dim row As DataRow

    'Add table columns
    dc = dt.Columns.Add(ResourceProtection.StringPool.GetString(20167))
    ' This column's data type is looked up at run time from a pooled type name, so the numbers
    ' stored below must convert to it.
    dc = dt.Columns.Add(ResourceProtection.StringPool.GetString(20178), System.Type.GetType(ResourceProtection.StringPool.GetString(20183)))

    'Add table rows
    row = dt.NewRow
    ' Row cells are indexed by column name, so each key must match the names given when the
    ' columns were added.
    row(ResourceProtection.StringPool.GetString(20167)) = ResourceProtection.StringPool.GetString(20409)
    row(ResourceProtection.StringPool.GetString(20178)) = 0
    dt.Rows.Add(row)

    row = dt.NewRow
    row(ResourceProtection.StringPool.GetString(20167)) = ResourceProtection.StringPool.GetString(20422)
    row(ResourceProtection.StringPool.GetString(20178)) = 3
    dt.Rows.Add(row)

    row = dt.NewRow
    row(ResourceProtection.StringPool.GetString(20167)) = ResourceProtection.StringPool.GetString(20435)
    row(ResourceProtection.StringPool.GetString(20178)) = 4
    dt.Rows.Add(row)

    ' Callers get the table typed as Object and must cast it back to use DataTable members.
    Return dt
  End Function
End Class
