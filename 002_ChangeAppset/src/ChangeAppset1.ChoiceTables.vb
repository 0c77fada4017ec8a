' Builds three small lookup tables for the form, each with a display-text column and a value
' column. Every row pairs a text fetched from StringPool with a sequential value starting at 0.
' The builders share no state, and each call creates a new DataTable. Both column names come from
' the same StringPool keys used later to index rows, so those keys must stay identical or the row
' assignments throw.
Imports ResourceProtection

Partial Class ChangeAppset1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Produces five rows valued 0 through 4. The result is typed as Object, so callers must cast
    ''' it to DataTable before using it as a table.
    ''' </summary>
    Private Function BuildChoiceTable1() As Object
        Dim table As New DataTable()
        Dim nameColumn As DataColumn = table.Columns.Add(StringPool.GetString(20167))
        ' The value column's data type is resolved by name at run time through Type.GetType, and
        ' the values assigned below are stored in that type.
        Dim valueColumn As DataColumn = table.Columns.Add(StringPool.GetString(20178), Type.GetType(StringPool.GetString(20183)))
        Dim row As DataRow = table.NewRow()
        row(StringPool.GetString(20167)) = StringPool.GetString(20208)
        ' Values follow insertion order, so each row's value equals its position in the table. For
        ' example, the third row holds 2 and the fifth holds 4.
        row(StringPool.GetString(20178)) = 0
        table.Rows.Add(row)
        row = table.NewRow()
        row(StringPool.GetString(20167)) = StringPool.GetString(20221)
        row(StringPool.GetString(20178)) = 1
        table.Rows.Add(row)
        row = table.NewRow()
        row(StringPool.GetString(20167)) = StringPool.GetString(20248)
        row(StringPool.GetString(20178)) = 2
        table.Rows.Add(row)
        row = table.NewRow()
        row(StringPool.GetString(20167)) = StringPool.GetString(20273)
        row(StringPool.GetString(20178)) = 3
        table.Rows.Add(row)
        row = table.NewRow()
        row(StringPool.GetString(20167)) = StringPool.GetString(20280)
        row(StringPool.GetString(20178)) = 4
        table.Rows.Add(row)
        Return table
    End Function

    ''' <summary>
    ''' Produces four rows valued 0 through 3, using the same column layout and keys as the first
    ''' builder.
    ''' </summary>
    Private Function BuildChoiceTable2() As Object
        Dim table As New DataTable()
        Dim nameColumn As DataColumn = table.Columns.Add(StringPool.GetString(20167))
        Dim valueColumn As DataColumn = table.Columns.Add(StringPool.GetString(20178), Type.GetType(StringPool.GetString(20183)))
        Dim row As DataRow = table.NewRow()
        row(StringPool.GetString(20167)) = StringPool.GetString(20287)
        row(StringPool.GetString(20178)) = 0
        table.Rows.Add(row)
        row = table.NewRow()
        row(StringPool.GetString(20167)) = StringPool.GetString(20302)
        row(StringPool.GetString(20178)) = 1
        table.Rows.Add(row)
        row = table.NewRow()
        row(StringPool.GetString(20167)) = StringPool.GetString(20323)
        row(StringPool.GetString(20178)) = 2
        table.Rows.Add(row)
        row = table.NewRow()
        row(StringPool.GetString(20167)) = StringPool.GetString(20346)
        row(StringPool.GetString(20178)) = 3
        table.Rows.Add(row)
        row = table.NewRow()
        Return table
    End Function

    ''' <summary>
    ''' Produces four rows valued 0 through 3, with the same layout as the other two builders.
    ''' </summary>
    Private Function BuildChoiceTable3() As Object
        Dim table As New DataTable()
        Dim nameColumn As DataColumn = table.Columns.Add(StringPool.GetString(20167))
        Dim valueColumn As DataColumn = table.Columns.Add(StringPool.GetString(20178), Type.GetType(StringPool.GetString(20183)))
        Dim row As DataRow = table.NewRow()
        row(StringPool.GetString(20167)) = StringPool.GetString(20353)
        row(StringPool.GetString(20178)) = 0
        table.Rows.Add(row)
        row = table.NewRow()
        row(StringPool.GetString(20167)) = StringPool.GetString(20362)
        row(StringPool.GetString(20178)) = 1
        table.Rows.Add(row)
        row = table.NewRow()
        row(StringPool.GetString(20167)) = StringPool.GetString(20373)
        row(StringPool.GetString(20178)) = 2
        table.Rows.Add(row)
        row = table.NewRow()
        row(StringPool.GetString(20167)) = StringPool.GetString(20390)
        row(StringPool.GetString(20178)) = 3
        table.Rows.Add(row)
        Return table
    End Function
End Class
