''' <summary>
''' Exports a two-column grid and captures the console, where the workbook is printed when made
''' visible. It then checks for a bold, centred header row followed by each data row.
''' </summary>
Public Class GridAExcelTests

    <Fact>
    Public Sub ExportsHeadersBoldAndCenteredThenEachRow()
        ' Turning off the new-row placeholder keeps a blank row out of the export.
        Dim grid As New DataGridView With {.AllowUserToAddRows = False}
        grid.Columns.Add("Socio", "Socio")
        grid.Columns.Add("Importe", "Importe")
        grid.Rows.Add("Ana", 10)
        grid.Rows.Add("Luis", 25)
        Dim printed As New StringWriter
        Dim console As TextWriter = System.Console.Out
        System.Console.SetOut(printed)
        Try
            Assert.True(GridAExcel(grid))
        Finally
            System.Console.SetOut(console)
        End Try
        ' The trailing empty string comes from the newline after the last printed row.
        Assert.Equal({"Sheet1", "Socio" & vbTab & "Importe" & vbTab & "[Bold=1, HorizontalAlignment=3]", "Ana" & vbTab & "10", "Luis" & vbTab & "25", ""},
                     printed.ToString().Split({Environment.NewLine}, StringSplitOptions.None))
    End Sub
End Class
