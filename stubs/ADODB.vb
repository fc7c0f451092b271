' Stand-in for ADODB and the Jet OLEDB 4.0 engine (COM data access to an Access file), which
' can't be had here. Only Connection.Open, the one member the program calls: it reads Provider
' and Data Source from the connection string, fails as Jet does on another provider or on a file
' that can't be opened, and holds the file open while connected.
Imports System.IO
Imports System.Runtime.InteropServices

Namespace Global.ADODB

    Public Class Connection
        Private database As FileStream

        Public Sub Open(ConnectionString As String)
            Dim provider As String = "", dataSource As String = ""
            For Each part As String In ConnectionString.Split(";"c)
                Dim equals As Integer = part.IndexOf("="c)
                If equals < 0 Then Continue For
                Dim key As String = part.Substring(0, equals).Trim()
                Dim value As String = part.Substring(equals + 1).Trim()
                If String.Equals(key, "Provider", StringComparison.OrdinalIgnoreCase) Then provider = value
                If String.Equals(key, "Data Source", StringComparison.OrdinalIgnoreCase) Then dataSource = value
            Next
            If Not String.Equals(provider, "Microsoft.Jet.OLEDB.4.0", StringComparison.OrdinalIgnoreCase) Then
                Throw New COMException("Provider cannot be found. It may not be properly installed.")
            End If
            If Not File.Exists(dataSource) Then
                Throw New COMException("Could not find file '" & dataSource & "'.")
            End If
            database = New FileStream(dataSource, FileMode.Open, FileAccess.ReadWrite, FileShare.ReadWrite)
        End Sub
    End Class
End Namespace
