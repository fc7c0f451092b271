Imports Microsoft.Office.Interop
Imports ADODB

Module Module1
    Public consultapagos As String = ""
    Public nombrebase As String = "4reserve.mdb"
    Public rutabasededatos As String = ""
    Public rutabase As String = "Provider=microsoft.Jet.oledb.4.0;Data Source=" & rutabasededatos & nombrebase
    Public conexion As Connection
    Public Dia3, Mes3, Año3, Dia2, Mes2, Año2 As Integer
    Public Dia, Mes, Año, fecha, fecha2, Dia1, Mes1, Año1, pathdb, actualizacion As String

    Public Sub conectar()
        Try
            conexion = New ADODB.Connection
            ' The string is rebuilt here because the field initializer read rutabasededatos
            ' while it was still empty. Left empty, the Data Source is the bare relative
            ' "4reserve.mdb".
            rutabase = "Provider=microsoft.Jet.oledb.4.0;Data Source=" & rutabasededatos & nombrebase
            conexion.Open(rutabase)


        Catch ex As Exception
            ' End terminates the program on any open failure, so a return from conectar means
            ' conexion is open.
            MessageBox.Show("Error al crear la conexión:" & rutabase & vbCrLf & ex.Message)
            End
        End Try
    End Sub


    ''' <summary>
    ''' Returns False, after showing the error, if any Excel step throws.
    ''' </summary>
    Public Function GridAExcel(ByVal DGV As DataGridView) As Boolean
        'Creamos las variables
        Dim exApp As New Microsoft.Office.Interop.Excel.Application
        Dim exHoja As Microsoft.Office.Interop.Excel.Worksheet
        Dim exLibro As Microsoft.Office.Interop.Excel.Workbook

        Try
            'Añadimos el Libro al programa, y la hoja al libro
            exLibro = exApp.Workbooks.Add
            exHoja = exLibro.Worksheets.Add()

            Dim NCol As Integer = DGV.ColumnCount
            Dim NRow As Integer = DGV.RowCount

            'Escribimos los títulos de las columnas en la primera fila
            For i As Integer = 1 To NCol
                exHoja.Cells(1, i) = DGV.Columns(i - 1).Name
            Next

            'Recorremos todas las filas, y por cada fila todas las columnas
            'e irá escribiendo.
            For i As Integer = 0 To (NRow - 1)
                For j As Integer = 0 To (NCol - 1)
                    ' Excel cells are 1-based and row 1 holds the headers, so grid cell (2, 1)
                    ' goes to B4.
                    exHoja.Cells(i + 2, (j + 1)) = DGV.Rows(i).Cells(j).Value
                Next
            Next

            'Titulo en negrita y centrado, y el tamaño de las columnas 
            'se ajusta al texto
            With exHoja
                .Rows.Item(1).Font.Bold = 1
                .Rows.Item(1).HorizontalAlignment = 3
                .Columns.AutoFit()

            End With
            ' Excel stays open with the workbook unsaved, and clearing the references below
            ' does not close it.
            exApp.Application.Visible = True
            exHoja = Nothing
            exLibro = Nothing
            exApp = Nothing

            Return True
        Catch ex As Exception
            ' The hidden Excel would otherwise stay running: close it, dropping the unsaved book.
            exApp.DisplayAlerts = False
            exApp.Quit()
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error al exportar a Excel")
            Return False
        End Try

    End Function


End Module
