''' <summary>
''' Checks that conectar builds a Jet connection string from rutabasededatos plus "4reserve.mdb" and
''' keeps that file open afterwards. It also checks that loading Form1 triggers the same connection.
''' </summary>
Public Class ConexionTests

    ' While conexion is open it holds the database file, so no one can take it for themselves.
    Private Shared Sub AssertHeld(database As String)
        ' Asking for FileShare.None fails with IOException while any other handle is open, so the
        ' exception proves the file is still held.
        Assert.Throws(Of IOException)(Function() New FileStream(database, FileMode.Open, FileAccess.ReadWrite, FileShare.None))
    End Sub

    Private Shared Function FolderWithDatabase() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(folder)
        ' An empty file is enough because the connection only checks that the file exists and then
        ' opens it.
        File.WriteAllBytes(Path.Combine(folder, "4reserve.mdb"), New Byte() {})
        Return folder
    End Function

    <Fact>
    Public Sub MainFormShowsBothLogosAndConnectsOnLoad()
        Dim folder As String = FolderWithDatabase()
        Dim previous As String = Environment.CurrentDirectory
        Environment.CurrentDirectory = folder
        ' With an empty prefix the data source is just "4reserve.mdb", a relative path that
        ' resolves against the current directory set above.
        rutabasededatos = ""
        Try
            Using form As New controlcajas.Form1
                form.Show()
                Dim logos = form.Controls.OfType(Of PictureBox)().ToList()
                Assert.Equal(2, logos.Count)
                Assert.All(logos, Sub(logo) Assert.NotNull(logo.Image))
                AssertHeld(Path.Combine(folder, "4reserve.mdb"))
            End Using
        Finally
            ' Restoring the working directory keeps later tests from resolving paths inside the
            ' temp folder.
            Environment.CurrentDirectory = previous
        End Try
    End Sub

    <Fact>
    Public Sub ConectarOpensTheDatabaseInRutabasededatos()
        Dim folder As String = FolderWithDatabase()
        rutabasededatos = folder & Path.DirectorySeparatorChar
        conectar()
        ' The provider's casing differs from the exact Jet name, which is accepted because the
        ' provider is compared case-insensitively.
        Assert.Equal("Provider=microsoft.Jet.oledb.4.0;Data Source=" & folder & Path.DirectorySeparatorChar & "4reserve.mdb", rutabase)
        AssertHeld(Path.Combine(folder, "4reserve.mdb"))
    End Sub
End Class
