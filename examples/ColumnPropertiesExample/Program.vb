''' <summary>
''' Shows the columnProperties dialog with a few SQL Server column types and prints the column's
''' name, type and size as they were entered when SUBMIT closed it.
''' </summary>
Module Program
    Sub Main()
        Dim types As New DataTable("Types")
        types.Columns.Add("name", GetType(String))
        For Each name As String In {"int", "varchar", "datetime", "numeric"}
            types.Rows.Add(name)
        Next
        Dim ds As New DataSet
        ds.Tables.Add(types)

        Dim dialog As New EditSQLViewDesign.columnProperties With {.ds = ds}
        dialog.ShowDialog()
        Console.WriteLine("name: " & dialog.Controls("txtColumnName").Text)
        Console.WriteLine("type: " & dialog.Controls("cboColumnType").Text)
        Console.WriteLine("size: " & dialog.Controls("txtColumnSize").Text)
    End Sub
End Module
