Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms
Imports CheckUpdates
Imports Xunit

' Each test has its own temp folder: config.ini, the stand-in main program (Consuntivazione.exe) and a feed
' folder that python3's http.server serves on 127.0.0.1. The form's two path fields point into that folder.
Public Class FrmAggiornaTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets a fresh random folder under the temp path, because xUnit builds a new
    ''' instance of this class for every test and the constructor fills the folder.
    ''' </summary>
    ReadOnly dir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    ReadOnly server As Process
    ReadOnly feed As String

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(dir, "feed"))
        File.WriteAllText(Path.Combine(dir, "config.ini"), "[ApplicationInfo]" & vbLf & "Versione=1.0.0.0" & vbLf)
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Consuntivazione.exe"), Path.Combine(dir, "Consuntivazione.exe"))
        ' Listening on port 0 lets the OS pick a free loopback port. The listener is stopped at
        ' once so that python3 can bind that same port.
        Dim free As New TcpListener(IPAddress.Loopback, 0)
        free.Start()
        Dim port = CType(free.LocalEndpoint, IPEndPoint).Port
        free.Stop()
        feed = "http://127.0.0.1:" & port & "/"
        ' The working directory is the temp folder, so the relative "--directory feed" serves
        ' dir\feed, where Serve writes its files.
        server = Process.Start(New ProcessStartInfo("python3", "-m http.server " & port & " --bind 127.0.0.1 --directory feed") With {.UseShellExecute = False, .WorkingDirectory = dir})
        ' Polls up to 100 times with 100 ms pauses, about 10 seconds, until a connection succeeds.
        ' If the server never answers, the loop ends quietly and the test goes on.
        For i = 1 To 100
            Try
                Using New TcpClient("127.0.0.1", port)
                End Using
                Exit For
            Catch ex As SocketException
                Thread.Sleep(100)
            End Try
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The test waits for the server to exit before the folder is deleted, since the running
        ' server has that folder as its working directory.
        server.Kill()
        server.WaitForExit()
        Directory.Delete(dir, True)
    End Sub

    ' Writes the feed: the version file, its change log and the new exe (a copy of the stand-in, or a sparse file of exeSize bytes).
    Sub Serve(version As String, mandatory As Boolean, Optional changeLog As String = "Release:" & vbLf & "- nuova" & vbLf, Optional exeSize As Long = -1)
        ' Concatenating the Boolean writes "True" or "False" into the mandatory element. The
        ' changelog and exe URLs both point at files in this same feed folder.
        File.WriteAllText(Path.Combine(dir, "feed", "versione.xml"), "<update><version>" & version & "</version><mandatory>" & mandatory &
            "</mandatory><changelog>" & feed & "changelog.txt</changelog><urlExe>" & feed & "new.exe</urlExe></update>")
        File.WriteAllText(Path.Combine(dir, "feed", "changelog.txt"), changeLog)
        Dim exe = Path.Combine(dir, "feed", "new.exe")
        If exeSize < 0 Then
            File.Copy(Path.Combine(dir, "Consuntivazione.exe"), exe, True)
        Else
            Using f As New FileStream(exe, FileMode.Create)
                f.SetLength(exeSize)
            End Using
        End If
    End Sub

    ' Makes the form as the program does, points its paths into the temp folder and shows it (Load runs).
    Function Open() As frmAggiorna
        Environment.SetEnvironmentVariable("CHECKUPDATES_XMLURL", feed & "versione.xml")
        Dim form As New frmAggiorna()
        ' The private path fields are set after construction but before Show, so Load reads the
        ' temp config.ini and exe and not the real ones.
        GetType(frmAggiorna).GetField("fileConfig", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(form, Path.Combine(dir, "config.ini"))
        GetType(frmAggiorna).GetField("consuntivazionePath", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(form, Path.Combine(dir, "Consuntivazione.exe"))
        form.Show()
        ' Pumps pending window messages so that what Load or its follow-up work started can finish
        ' before the test asserts.
        Application.DoEvents()
        Return form
    End Function

    Function MainProgramStarted(Optional seconds As Integer = 10) As Boolean
        For i = 1 To seconds * 10
            If File.Exists(Path.Combine(dir, "Consuntivazione.log")) Then Return True
            Thread.Sleep(100)
        Next
        Return False
    End Function

    Function Label(form As Form, name As String) As String
        Return form.Controls(name).Text
    End Function

    <Fact>
    Sub NoUpdate_ClosesAndStartsMainProgram()
        Serve("1.0.0.0", False)
        Dim form = Open()
        Assert.True(form.IsDisposed OrElse Not form.Visible)
        Assert.True(MainProgramStarted())
        Assert.Contains("Versione=1.0.0.0", File.ReadAllText(Path.Combine(dir, "config.ini")))
    End Sub

    <Fact>
    Sub UpdateAvailable_ShowsVersionsSizeMandatoryAndBoldChangeLog()
        Serve("2.0.0.0", True, "Release:  " & vbCrLf & "- nuova" & vbCrLf & "Bug Fix:" & vbCrLf & "- corretto" & vbCrLf, 2048)
        Using form = Open()
            Assert.Equal("1.0.0.0", Label(form, "lblVersAttuale"))
            Assert.Equal("2.0.0.0", Label(form, "lblVersLast"))
            Assert.Equal("2 KB", Label(form, "lblDimensione"))
            Assert.Equal("Si", Label(form, "lblObbligatorio"))
            Dim log = CType(form.Controls("txtChangeLog"), RichTextBox)
            For Each line In {0, 1, 2, 3}
                log.Select(log.GetFirstCharIndexFromLine(line), 1)
                Assert.Equal(line Mod 2 = 0, log.SelectionFont.Bold)
            Next
        End Using
    End Sub

    <Fact>
    Sub AggiornaOra_InstallsExeWritesVersionAndStartsMainProgram()
        Serve("2.0.0.0", False)
        File.WriteAllText(Path.Combine(dir, "Consuntivazione.exe"), "vecchio")
        Dim form = Open()
        CType(form.Controls("btnAggiorna"), Button).PerformClick()
        Assert.Equal(File.ReadAllBytes(Path.Combine(dir, "feed", "new.exe")), File.ReadAllBytes(Path.Combine(dir, "Consuntivazione.exe")))
        Assert.Contains("Versione=2.0.0.0", File.ReadAllText(Path.Combine(dir, "config.ini")))
        Assert.True(MainProgramStarted())
    End Sub

    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Sub Annulla_StartsMainProgramUnlessMandatory(mandatory As Boolean)
        Serve("2.0.0.0", mandatory)
        Dim form = Open()
        Assert.Equal(If(mandatory, "Si", "No"), Label(form, "lblObbligatorio"))
        CType(form.Controls("btnAnnulla"), Button).PerformClick()
        Assert.True(form.IsDisposed OrElse Not form.Visible)
        ' When the update is mandatory the main program must not start, so the test waits only 3
        ' seconds before accepting false.
        Assert.Equal(Not mandatory, MainProgramStarted(If(mandatory, 3, 10)))
        Assert.Contains("Versione=1.0.0.0", File.ReadAllText(Path.Combine(dir, "config.ini")))
    End Sub

    <Fact>
    Sub Size_PicksUnit()
        ' Checks the unit boundaries: 999 shows as bytes, 5120 as 5 KB, 5 MiB as 5 MB, 5 GiB as 5
        ' GB. 2000 GiB stays "2000 GB", with no larger unit.
        For Each size In {New KeyValuePair(Of Long, String)(999, "999 byte"), New KeyValuePair(Of Long, String)(5L << 10, "5 KB"),
                          New KeyValuePair(Of Long, String)(5L << 20, "5 MB"), New KeyValuePair(Of Long, String)(5L << 30, "5 GB"),
                          New KeyValuePair(Of Long, String)(2000L << 30, "2000 GB")}
            ' Each pass rewrites the same feed files and opens a new form inside the test's single
            ' folder.
            Serve("2.0.0.0", True, exeSize:=size.Key)
            Using form = Open()
                Assert.Equal(size.Value, Label(form, "lblDimensione"))
            End Using
        Next
    End Sub
End Class
