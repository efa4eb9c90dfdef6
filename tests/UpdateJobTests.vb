Imports System.Net.Sockets
Imports PelraTec

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Runs the built PelraTec.exe as a user does, against files served on 127.0.0.1:80
''' (downloads.example points there in /etc/hosts).</summary>
Public Class UpdateJobTests

  ''' <summary>
  ''' With an empty SystemDrive the program folder resolves to this path; the second test shows the
  ''' same layout under a given SystemDrive.
  ''' </summary>
  Const ProgramFolder = "/dc/PrinoniaWeb"

  <Fact>
  Public Sub InstallUpdateFetchesMissingAndOlderFilesAndKeepsCurrentOnes()
    ' Starts from an empty folder, so files from an earlier run cannot change which downloads
    ' happen.
    PrepareProgramFolder()
    Dim older = Path.Combine(ProgramFolder, "Setups", "Adam2.bak")
    Dim current = Path.Combine(ProgramFolder, "Reports", "Invoice.rpt")
    ' This local copy is older than its entry in the list, so it must be replaced; the report
    ' below carries the same minute as its listed dateModify, so it must be kept.
    WriteLocal(older, "old backup", New DateTime(2026, 11, 1, 8, 0, 0))
    WriteLocal(current, "current report", New DateTime(2026, 11, 20, 10, 30, 0))

    Using server As New UpdateServer()
      Dim list As New DataTable("files")
      ' The columns of the list the program reads: subfolder with a leading backslash (empty for
      ' the program folder itself), name, dateModify to the minute, and the write time the
      ' downloaded file receives.
      For Each column In {"subfolder", "fileName", "dateModify", "LastWriteTime"}
        list.Columns.Add(column)
      Next
      ' Listed but never served, so its download fails; the run must still end with exit code 0
      ' and finish the other files.
      list.Rows.Add("", "NotOnServer.dll", "202612010900", "2026-12-01T09:00:00")
      list.Rows.Add("", "PrinoniaWeb.exe", "202612010900", "2026-12-01T09:00:00")
      list.Rows.Add("\Setups", "Adam2.bak", "202611150800", "2026-11-15T08:00:00")
      list.Rows.Add("\Reports", "Invoice.rpt", "202611201030", "2026-11-20T10:30:00")
      Dim files As New DataSet()
      files.Tables.Add(list)
      ' GetXml wraps the files table in the DataSet's default root element; Serve publishes it as
      ' forDownload.xml.deploy.
      server.Serve("forDownload.xml", files.GetXml())
      server.Serve("PrinoniaWeb.exe", "new program")
      server.Serve("Adam2.bak", "new backup")
      server.Serve("Invoice.rpt", "new report")

      ' An empty SystemDrive puts the program folder at ProgramFolder.
      Assert.Equal(0, RunPelraTec(""))
    End Using

    Dim program = Path.Combine(ProgramFolder, "PrinoniaWeb.exe")
    Assert.Equal("new program", File.ReadAllText(program))
    ' Downloaded files must take the LastWriteTime of their row, not the time of the download.
    Assert.Equal(New DateTime(2026, 12, 1, 9, 0, 0), File.GetLastWriteTime(program))
    Assert.Equal("new backup", File.ReadAllText(older))
    Assert.Equal(New DateTime(2026, 11, 15, 8, 0, 0), File.GetLastWriteTime(older))
    Assert.Equal("current report", File.ReadAllText(current))
    ' Files arrive as .deploy downloads, and none of these may be left behind.
    Assert.Empty(Directory.GetFiles(ProgramFolder, "*.deploy", SearchOption.AllDirectories))
    ' log.txt must contain the completion marker.
    Assert.Contains("ολοκληρώθηκε----", mdl_readWriteText.ProcessRead(Path.Combine(ProgramFolder, "log.txt")))
  End Sub

  <Fact>
  Public Sub SingleFileDownloadsTheSqlSetupOnlyWhenItIsAbsentIntoTheProgramFolderOnTheSystemDrive()
    Dim systemDrive = Path.Combine(Path.GetTempPath(), "pelratec-drive-" & Guid.NewGuid().ToString("N"))
    ' The setup is expected under SystemDrive, in dc\PrinoniaWeb\Setups.
    Dim setup = Path.Combine(systemDrive, "dc", "PrinoniaWeb", "Setups", "SQLEXPR_x64_ENU.exe")

    Using server As New UpdateServer()
      server.Serve("SQLEXPR_x64_ENU.exe", "first setup")
      ' The argument names the one .deploy file to fetch, instead of working through the whole
      ' list.
      Assert.Equal(0, RunPelraTec(systemDrive, "SQLEXPR_x64_ENU.exe.deploy"))
      Assert.Equal("first setup", File.ReadAllText(setup))

      ' A new setup is served; the unchanged file after the second run shows that an existing
      ' setup is never downloaded again.
      server.Serve("SQLEXPR_x64_ENU.exe", "second setup")
      Assert.Equal(0, RunPelraTec(systemDrive, "SQLEXPR_x64_ENU.exe.deploy"))
    End Using
    Assert.Equal("first setup", File.ReadAllText(setup))
    Directory.Delete(systemDrive, True)
  End Sub

  ''' <summary>A clean program folder with an afm.txt, so that the ΑΦΜ dialog stays shut, and with
  ''' connections.xml, so that the database step is skipped.</summary>
  Private Shared Sub PrepareProgramFolder()
    ' Recursive delete clears the folder left by any earlier test.
    If Directory.Exists(ProgramFolder) Then Directory.Delete(ProgramFolder, True)
    Directory.CreateDirectory(ProgramFolder)
    ' The same number the dialog test accepts.
    File.WriteAllText(Path.Combine(ProgramFolder, "afm.txt"), "123456783")
    File.WriteAllText(Path.Combine(ProgramFolder, "connections.xml"), "<NewDataSet />")
  End Sub

  Private Shared Sub WriteLocal(fileName As String, text As String, lastWrite As DateTime)
    Directory.CreateDirectory(Path.GetDirectoryName(fileName))
    File.WriteAllText(fileName, text)
    ' The write time is set after writing, because writing the text would overwrite it.
    File.SetLastWriteTime(fileName, lastWrite)
  End Sub

  Private Shared Function RunPelraTec(systemDrive As String, ParamArray args As String()) As Integer
    ' The start command of the README; env passes SystemDrive even when empty, which ProcessStartInfo would drop.
    Dim exe = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "PelraTec.exe")
    ' MONO_IOMAP=all lets mono resolve the program's Windows-style paths, with backslashes, on
    ' this file system.
    Dim start As New ProcessStartInfo("env", $"SystemDrive=""{systemDrive}"" MONO_IOMAP=all mono ""{exe}"" {String.Join(" ", args)}")
    start.UseShellExecute = False
    Using run = Process.Start(start)
      ' After 90 seconds the process is killed and the test fails, so a program waiting on a
      ' dialog cannot hang the run.
      If Not run.WaitForExit(90000) Then
        run.Kill()
        Throw New TimeoutException("PelraTec did not end by itself")
      End If
      Return run.ExitCode
    End Using
  End Function

  ''' <summary>Python's http.server on 127.0.0.1:80, serving a temporary folder as the update
  ''' server's Applic/PrinoniaWeb/.</summary>
  Private NotInheritable Class UpdateServer
    Implements IDisposable
    ''' <summary>
    ''' Each server gets its own folder, so served files never mix between tests.
    ''' </summary>
    Private ReadOnly _root As String = Path.Combine(Path.GetTempPath(), "pelratec-server-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly _python As Process

    Public Sub New()
      Directory.CreateDirectory(Path.Combine(_root, "Applic", "PrinoniaWeb"))
      ' The folder under the root mirrors the update server's URL path, so a requested name maps
      ' to a file there.
      _python = Process.Start(New ProcessStartInfo("python3", $"-m http.server 80 --bind 127.0.0.1 --directory ""{_root}""") With {.UseShellExecute = False})
      ' Polls for up to 10 seconds until port 80 accepts a connection; once the deadline passes,
      ' the When filter lets the SocketException escape and the constructor fails.
      Dim until = DateTime.Now.AddSeconds(10)
      Do
        Try
          Using client As New TcpClient("127.0.0.1", 80)
          End Using
          Return
        Catch ex As SocketException When DateTime.Now < until
          Threading.Thread.Sleep(100)
        End Try
      Loop
    End Sub

    Public Sub Serve(fileName As String, text As String)
      ' Every name is published with a .deploy suffix, and serving the same name again overwrites
      ' the earlier content.
      File.WriteAllText(Path.Combine(_root, "Applic", "PrinoniaWeb", fileName & ".deploy"), text)
    End Sub

    ''' <summary>
    ''' Waiting for the exit frees port 80 before the next test starts a server; the assembly
    ''' attribute keeps tests from running in parallel for the same reason.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
      _python.Kill()
      _python.WaitForExit()
      Directory.Delete(_root, True)
    End Sub
  End Class

End Class
