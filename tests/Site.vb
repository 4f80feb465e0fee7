Imports System.Net
Imports System.Net.Sockets

''' <summary>The site served by start.sh on a copy of src/ and a free loopback port, for all tests.</summary>
Public Class Site
    Implements IDisposable

    ''' <summary>
    ''' A new folder under the temp directory for each Site, so runs share no files.
    ''' </summary>
    Public ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "brarera-" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' The OS picks a free loopback port, which FreePort then releases for the server to bind.
    ''' </summary>
    Public ReadOnly Port As Integer = FreePort()
    Private ReadOnly server As Process
    Private ReadOnly pristine As New Dictionary(Of String, String)

    Public Sub New()
        ' Four levels above the test output folder is taken as the repository root, holding src
        ' and start.sh.
        Dim repo = Path.GetFullPath(Path.Combine(AppContext.BaseDirectory, "../../../.."))
        Dim src = Path.Combine(repo, "src")
        For Each f In Directory.GetFiles(src, "*", SearchOption.AllDirectories)
            Dim rel = Path.GetRelativePath(src, f)
            If rel.StartsWith("bin") OrElse rel.StartsWith("obj") Then Continue For
            Directory.CreateDirectory(Path.GetDirectoryName(Path.Combine(Root, rel)))
            File.Copy(f, Path.Combine(Root, rel))
            ' Only .xml files are remembered, as the data the tests change.
            If rel.EndsWith(".xml") Then pristine(rel) = File.ReadAllText(f)
        Next
        Dim start As New ProcessStartInfo("bash", {Path.Combine(repo, "start.sh"), Port.ToString(), Root})
        ' start.sh gets a second free port through FCGI_PORT.
        start.Environment("FCGI_PORT") = FreePort().ToString()
        server = Process.Start(start)
        Dim probe As New Browser(Port)
        ' Polls up to 240 times, half a second apart. Any failure before the last try waits and
        ' retries; the last try's exception escapes and fails the fixture.
        For i = 1 To 240
            Try
                probe.Get("")
                Return
            Catch ex As Exception When i < 240
                Threading.Thread.Sleep(500)
            End Try
        Next
    End Sub

    ''' <summary>Puts the data files back as they are in src/.</summary>
    Public Sub Reset()
        ' Only files remembered from src are rewritten; files that the site or the tests created
        ' stay.
        For Each kv In pristine
            File.WriteAllText(Path.Combine(Root, kv.Key), kv.Value)
        Next
    End Sub

    Public Function Data(rel As String) As String
        Return File.ReadAllText(Path.Combine(Root, rel))
    End Function

    Private Shared Function FreePort() As Integer
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim p = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        Return p
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Kill(True) ends the whole process tree of start.sh before the copy is deleted.
        server.Kill(True)
        Directory.Delete(Root, True)
    End Sub
End Class

''' <summary>
''' xUnit builds one Site for all classes in the site collection, disposes of it after them, and
''' does not run those classes in parallel.
''' </summary>
<CollectionDefinition("site")>
Public Class SiteCollection
    Implements ICollectionFixture(Of Site)
End Class

''' <summary>A test class on the site: its data reset to src/'s, and a browser of its own.</summary>
Public MustInherit Class SiteTests
    Protected ReadOnly site As Site
    Protected ReadOnly browser As Browser

    Protected Sub New(site As Site)
        Me.site = site
        ' xUnit makes a new instance for each test, so every test starts on pristine data with a
        ' Browser that has no cookies.
        site.Reset()
        browser = New Browser(site.Port)
    End Sub
End Class
