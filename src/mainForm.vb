Imports System.Threading
Imports System.Data.SqlClient
Imports System.IO

''' <summary>
''' ΛΗΨΗ
''' </summary>
Public Class mainForm

  ''' <summary>
  ''' Manifest table shared by the download steps. λήψηΑρχειου_forDownloadXML fills it,
  ''' ενημέρωσηΣτηλών_status_dateModify sets each row's status, and ληψηDeploys_εκκινηση downloads
  ''' the rows marked "to download". These steps run one after another, so only one of them touches
  ''' the table at a time.
  ''' </summary>
  Private _dtFTP As New DataTable

  ''' <summary>
  ''' Base address for every download; downloadFromHTTP builds each URI from this prefix plus the
  ''' remote file name.
  ''' </summary>
  Const _httpFullPath = "http://downloads.example/Applic/PrinoniaWeb/"
  ''' <summary>
  ''' Holds a path without a drive until the constructor adds the system drive in front;
  ''' _ΦακελοςAdaWeb takes this path's directory as the install folder.
  ''' </summary>
  Private _ονομαΠρογραμματος As String = "\dc\PrinoniaWeb\PrinoniaWeb.exe"

  ''' <summary>
  ''' Local machine name, used as the SQL Server host part of "machine\instance" names.
  ''' </summary>
  Private _serverSQLPCName As String = My.Computer.Name()
  Private sysDisk As String = Environment.GetEnvironmentVariable("SystemDrive").ToString
  Dim _logtxt As String

  Sub New()

    InitializeComponent()

    ' Must run before any call to _ΦακελοςAdaWeb, which reads this path's directory. For example,
    ' a system drive of "C:" gives "C:\dc\PrinoniaWeb\PrinoniaWeb.exe" and an install folder of
    ' "C:\dc\PrinoniaWeb".
    _ονομαΠρογραμματος = sysDisk & _ονομαΠρογραμματος
    _logtxt = _ΦακελοςAdaWeb() & "\log.txt"

    ' The old log is deleted at start-up, so each run's log holds only that run's entries.
    If File.Exists(_logtxt) Then
      File.Delete(_logtxt)
    End If
    _logFile("Εγκατάσταση στο: " & _ονομαΠρογραμματος, True)

  End Sub

  Private Sub δειξεΦορμαΓιαΑΦΜ()
    Try
      Dim direct As String = Path.GetDirectoryName(_ονομαΠρογραμματος)

      ' afm.txt lives beside the program executable in the install folder.
      Dim afmFile = Path.Combine(direct, "afm.txt")

      ' The dialog is shown, with the file path passed to it, when the file is missing or its text
      ' is empty; any non-empty content skips the dialog.
      If File.Exists(afmFile) = False Then
        Using Form2 As New xf_στοιχειαΑδειαςΧρησης(afmFile)
          Form2.ShowDialog()
        End Using
      Else
        Dim readAfm = My.Computer.FileSystem.ReadAllText(afmFile)
        If readAfm = "" Then
          Using Form2 As New xf_στοιχειαΑδειαςΧρησης(afmFile)
            Form2.ShowDialog()
          End Using

        End If
      End If

    Catch ex As Exception
      ' Errors are only shown, so the caller still goes on to start the download.
      MsgBox(ex.ToString)
    End Try

  End Sub

  Private Sub mainForm_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

    'Εάν ο εγκαταστάτης τρέξει με παράμετρο το όνομα ενός αρχείου, θα κατεβάσει ΜΟΝΟ το αρχείο αυτό.
    Select Case My.Application.CommandLineArgs.Count

      ' With no arguments, the dialog runs modally on the UI thread first, so the full download
      ' thread starts only after the dialog closes.
      Case 0
        δειξεΦορμαΓιαΑΦΜ()
        εκκινησηΛηψης()
      ' With exactly one argument, only that file is handled; any other argument count starts
      ' nothing.
      Case 1
        ' Marquee style is used because the single download reports no step-by-step progress.
        ProgressBar1.Style = ProgressBarStyle.Marquee

        Dim ThreadΛηψης As New Thread(AddressOf ληψηΜονοΕνος)
        ' IsBackground lets the process end without waiting for this thread.
        ThreadΛηψης.IsBackground = True
        ThreadΛηψης.Start()

    End Select

  End Sub

  Private Sub ληψηΜονοΕνος()

    Dim ΟνομαΑρχειου_MS As String = My.Application.CommandLineArgs(0).ToString
    ' Only this exact name is acted on. Any other argument makes the thread return and leaves the
    ' form open.
    If ΟνομαΑρχειου_MS = "SQLEXPR_x64_ENU.exe.deploy" Then

      If Not IO.Directory.Exists(_ΦακελοςAdaWeb() & "\Setups\") Then
        IO.Directory.CreateDirectory(_ΦακελοςAdaWeb() & "\Setups\")
      End If

      ' The file is stored without the .deploy suffix, at the path εγκατάστασηSqlExpress2019
      ' checks for.
      Dim SqlSetupLocal As String = _ΦακελοςAdaWeb() & "\Setups\SQLEXPR_x64_ENU.exe"

      ' An existing copy is kept rather than downloaded again. In either case, End then terminates
      ' the whole process.
      If Not File.Exists(SqlSetupLocal) Then
        downloadFromHTTP(ΟνομαΑρχειου_MS, SqlSetupLocal, True, True)
      End If

      End
    End If

  End Sub

  Private Sub εκκινησηΛηψης()

    ' The full install sequence runs off the UI thread so the form keeps painting while AddText
    ' and AddProgress marshal updates back to it.
    Dim ThreadΛηψης As New Thread(AddressOf ληψηDeploysTask)
    ThreadΛηψης.IsBackground = True
    ThreadΛηψης.Start()

  End Sub

  Delegate Sub delTextBox1(ByVal a As String)
  ''' <summary>
  ''' Can be called from any thread. Off the UI thread it re-invokes itself synchronously through
  ''' Me.Invoke; the second call, now on the UI thread, sets the text and logs it with a "----"
  ''' suffix. Each message replaces the previous one in the box, while the log keeps them all.
  ''' </summary>
  Private Sub AddText(ByVal a As String)
    If (Me.TextBox1.InvokeRequired) Then

      Dim d As New delTextBox1(AddressOf AddText)
      Me.Invoke(d, New Object() {a})

      Exit Sub
    End If
    Me.TextBox1.Text = a
    _logFile(a & "----")
  End Sub

  Delegate Sub delProgressBar1(ByVal t As Integer)
  ''' <summary>
  ''' Uses the same marshalling pattern as AddText. t is added to the current value, so callers pass
  ''' increments, here always 1.
  ''' </summary>
  Private Sub AddProgress(ByVal t As Integer)
    If (Me.ProgressBar1.InvokeRequired) Then

      Dim d As New delProgressBar1(AddressOf AddProgress)
      Me.Invoke(d, New Object() {t})
      Exit Sub
    End If
    Me.ProgressBar1.Value += t
  End Sub

  ''' <summary>
  ''' Runs when connections.xml is missing. It advances the progress bar once before and once after
  ''' the checks, whatever the outcome.
  ''' </summary>
  Private Sub δημιουργια_connectionsXML(instanceName As String)
    AddText("Αναζήτηση SQL Server instance " & instanceName)

    If Not υπαρχειInstancePRINONIA(instanceName, _serverSQLPCName) Then
      AddText("Δεν βρέθηκε το SQL Server instance " & instanceName)
    End If

    AddProgress(1)
    ' For example, machine "PC1" and instance "adaweb" give "PC1\adaweb".
    Dim serverSQLInstance As String = String.Format("{0}\{1}", _serverSQLPCName, instanceName)

    AddText(String.Format("Ελεγχος για το instance {0}\{1}", _serverSQLPCName, instanceName))
    If υπαρχειInstancePRINONIA(instanceName, _serverSQLPCName) Then

      AddText("Αναζήτηση βάσης δεδομένων ...")
      ' When the database is absent, it is created from Setups\Adam2.bak with the install folder
      ' as target; κανεConnections then writes the connection entry.
      If υπαρχειΒασηΔεδομένωνADA(serverSQLInstance) Then
        AddText("Η βάση δεδομένων [PRINONIA] βρέθηκε ...")
      Else
        AddText("Δημιουργία νέας βάσης δεδομένων [PRINONIA]...")
        δημιουργιαΝεαςΒασηςADA_αποAdam2BAK(_serverSQLPCName, instanceName, _ΦακελοςAdaWeb() & "\Setups\Adam2.bak", _ΦακελοςAdaWeb())
      End If

      κανεConnections(instanceName)

    Else
      ' Failure is only reported. No connections file is written, which ληψηDeploysTask then
      ' treats as a failed install.
      AddText(String.Format("Ελεγχος για το instance {0}\{1} απέτυχε!", _serverSQLPCName, instanceName))
    End If
    AddProgress(1)
  End Sub

  Private Sub κανεConnections(instanceName As String)
    ' Loads connections.xml if present and makes sure a conStr table exists. Only missing columns
    ' are added, so a file written with fewer columns still loads.
    Dim dsX As New DataSet

    Dim fnXmlConnections As String = _ΦακελοςAdaWeb() & "\connections.xml"

    If File.Exists(fnXmlConnections) Then
      dsX.ReadXml(fnXmlConnections)
    End If

    If dsX.Tables.Contains("conStr") = False Then
      dsX.Tables.Add("conStr")
    End If

    With dsX.Tables("conStr")

      If .Columns.Contains("id") = False Then
        Dim cId As DataColumn = .Columns.Add("id", Type.GetType("System.Guid"))
        cId.AllowDBNull = False
        cId.Unique = True
        cId.DefaultValue = Guid.NewGuid
      End If
      If .Columns.Contains("description") = False Then
        .Columns.Add("description", Type.GetType("System.String"))
      End If
      If .Columns.Contains("server") = False Then
        .Columns.Add("server", Type.GetType("System.String"))
      End If
      If .Columns.Contains("database") = False Then
        .Columns.Add("database", Type.GetType("System.String"))
      End If
      If .Columns.Contains("windowsAuth") = False Then
        .Columns.Add("windowsAuth", Type.GetType("System.Boolean"))
      End If
      If .Columns.Contains("user") = False Then
        .Columns.Add("user", Type.GetType("System.String"))
      End If
      If .Columns.Contains("pass") = False Then
        .Columns.Add("pass", Type.GetType("System.String"))
      End If
    End With

    ' Index 0 is the first table of the data set, which is conStr when the file was absent or held
    ' only that table.
    Const dtconStr_Table = 0 '0 το πρώτο table που προήλθε από το αρχείο .xml
    Const tableDescription = "description"
    Const tableServer = "server"
    Const tableDatabase = "database"
    Const tableWindowsAuth = "windowsAuth"
    Const tableUser = "user"
    Const tablePass = "pass"

    ' An entry is added only when the table has no rows yet, so existing connections are never
    ' changed or duplicated.
    If dsX.Tables(dtconStr_Table).Rows.Count = 0 Then

      Const pPrinoniaSch As String = "PRINONIA"
      Dim serverSqlInstance As String = _serverSQLPCName & "\" & instanceName

      Dim ConnectionPrinonia = New SqlConnection(φερεConnectionString(serverSqlInstance, pPrinoniaSch))
      ' Any failure in this block is swallowed, leaving connections.xml unwritten.
      Try
        Dim sqlCheckTable As String = "Select count(*) from AppParams"
        Dim r As Integer = SQLExecuteFromStringReturnFirstValueOrError(ConnectionPrinonia.ConnectionString, sqlCheckTable, True, "0")

        ' Only when the AppParams count equals 1 is an entry built. It takes its description from
        ' AppParams and uses Windows authentication with blank user and password.
        If r = 1 Then

          Dim rnew = dsX.Tables(dtconStr_Table).NewRow
          rnew(tableDescription) = SQLExecuteFromStringReturnFirstValueOrError(ConnectionPrinonia.ConnectionString, "select [Τίτλος1] from AppParams", True, "-")
          rnew(tableServer) = ConnectionPrinonia.DataSource
          rnew(tableDatabase) = ConnectionPrinonia.Database
          rnew(tableWindowsAuth) = True
          rnew(tableUser) = String.Empty
          rnew(tablePass) = String.Empty
          dsX.Tables(dtconStr_Table).Rows.Add(rnew)
          dsX.AcceptChanges()
          ' The file is written only in this branch; every other outcome leaves it absent.
          dsX.WriteXml(fnXmlConnections)
        End If

      Catch exa As Exception
      End Try

    End If

  End Sub

  ''' <summary>
  ''' Each step is started with Task.Run and waited on, so the steps run strictly in order. Statuses
  ''' must exist before downloading, downloads must finish before the .deploy suffixes are stripped,
  ''' and the connection check comes last.
  ''' </summary>
  Private Sub ληψηDeploysTask()
    ' An empty result means the install folder could not be created, and End stops the process.
    If _ΦακελοςAdaWeb() = String.Empty Then
      MessageBox.Show("Δεν μπορεί να δημιουργηθεί ο φάκελος", "PrinoniaWeb")
      End
    End If
    AddText("Υπολογισμοί και προετοιμασία λήψης ...")
    ' If the manifest cannot be fetched or parsed, nothing else runs and the form stays open.
    If λήψηΑρχειου_forDownloadXML() Then
      AddProgress(1)

      AddText("Έναρξη λήψης και ενημέρωση status")
      Dim currentTask As Task = Task.Run(Sub()
                                           ενημέρωσηΣτηλών_status_dateModify()
                                         End Sub)
      currentTask.Wait()

      AddProgress(1)
      AddText("-Kάνει ληψη σε αυτά που το [status] = 'to download'")
      currentTask = Task.Run(Sub()
                               ληψηDeploys_εκκινηση()
                             End Sub)
      currentTask.Wait()

      AddProgress(1)
      AddText("-Μετονομάζει τα .deploys")
      currentTask = Task.Run(Sub()
                               μετονομασιες()
                             End Sub)
      currentTask.Wait()

      AddProgress(1)
      AddText("Αναζήτηση συνδέσεων...")
      ' Only a missing connections.xml triggers creation, against the instance named "adaweb".
      If Not File.Exists(System.IO.Path.Combine(_ΦακελοςAdaWeb(), "connections.xml")) Then
        AddText("Το αρχείο συνδέσεων δεν βρέθηκε, θα δημιουργηθεί νέο αρχείο συνδέσεων...")
        currentTask = Task.Run(Sub()
                                 δημιουργια_connectionsXML("adaweb")
                               End Sub)
        currentTask.Wait()
      End If

      Dim fnXmlConnections As String = _ΦακελοςAdaWeb() & "\connections.xml"

      ' Success is judged only by whether connections.xml exists at this point; Application.Exit
      ' then closes the form.
      If File.Exists(fnXmlConnections) Then
        AddText("ξεκινάει το PrinoniaWeb  και κλείνει το PelraTec")
        AddText("ολοκληρώθηκε")
        AddProgress(1)
        Application.Exit()
      Else
        AddText("το αρχείο συνδέσεων δεν δημιουργήθηκε. Η εγκατάσταση δεν ολοκληρώθηκε! (σφάλμα #2002)")
        AddProgress(1)
        ' The pause keeps the last message visible before the blocking message box appears.
        Thread.Sleep(3000)
        MessageBox.Show(String.Format("Η ΕΓΚΑΤΑΣΤΑΣΗ ΔΕΝ ΟΛΟΚΛΗΡΩΘΗΚΕ!{0}{0}Να ελέγξετε ξανά τις προδιαγραφές του υπολογιστή σας.{0}Να επανεκκινήσετε τον υπολογιστή σας και να ξεκινήσετε ξανά την εγκατάσταση.", vbCrLf))
        Application.ExitThread()
        ' Close must run on the UI thread, hence Invoke.
        Me.Invoke(Sub()
                    Close()
                  End Sub)
      End If
    End If

  End Sub

  ''' <summary>
  ''' Extracts the SQL Server Express package fetched by ληψηΜονοΕνος and runs its setup quietly.
  ''' Returns False when the package or the extracted folder is missing, or when any exception
  ''' occurs; returns True once Setup.exe has exited.
  ''' </summary>
  Private Function εγκατάστασηSqlExpress2019(instanceName As String) As Boolean
    Try

      AddText("Εγκατάσταση νέου SQL Server instance " & instanceName)
      AddProgress(1)

      Const sqlExprSetup = "\Setups\SQLEXPR_x64_ENU.exe"
      Dim SQLEXPR_x64_ENU As String = _ΦακελοςAdaWeb() & sqlExprSetup

      ' The batch file holds one command, which runs the package with /q /x: to extract it quietly
      ' into Setups\SQLEXPR_2019.
      Dim SQLEXPR_2019_unpack As String = vbCrLf & _ΦακελοςAdaWeb() & "\Setups\SQLEXPR_x64_ENU.exe /q /x:" & _ΦακελοςAdaWeb() & "\Setups\SQLEXPR_2019" & vbCrLf
      Dim SQLEXPR_2019_setup As String = _ΦακελοςAdaWeb() & "\Setups\SQLEXPR_2019\Setup.exe"

      If Not System.IO.File.Exists(SQLEXPR_x64_ENU) Then
        AddText("Δεν βρέθηκε το " & SQLEXPR_x64_ENU & "Εγκατάσταση νέου SQL Server ΔΕΝ ολοκληρώθηκε")
        Return False
      End If

      My.Computer.FileSystem.WriteAllText(_ΦακελοςAdaWeb() & "\Setups\unpack.bat", SQLEXPR_2019_unpack, False)

      AddText("Αποσυμπίεση του: " & SQLEXPR_x64_ENU)
      Dim processUnpack As New ProcessStartInfo(_ΦακελοςAdaWeb() & "\Setups\unpack.bat")
      ' Shell execute runs the .bat through its file association. WaitForExit blocks until
      ' extraction ends, so the folder check below sees its result.
      processUnpack.UseShellExecute = True
      Dim pc = New Process()
      pc.StartInfo = processUnpack
      pc.Start()
      pc.WaitForExit()

      File.Delete(_ΦακελοςAdaWeb() & "\Setups\unpack.bat")

      If Directory.Exists(_ΦακελοςAdaWeb() & "\Setups\SQLEXPR_2019") Then
        AddText("Ξεκίναει η εγκατάσταση του sql2019 από τον φάκελο " & _ΦακελοςAdaWeb() & "\Setups\SQLEXPR_2019")

        ' ControlChars.Quote fills each {0}, so account names containing spaces reach Setup.exe as
        ' single arguments.
        Dim SQLEXPR_2019_arg = String.Format("/QS /ACTION=install /FEATURES=SQL /INSTANCENAME=ADAWEB /SQLSVCACCOUNT={0}NT AUTHORITY\Network Service{0} /SQLSYSADMINACCOUNTS={0}BUILTIN\Administrators{0} /AGTSVCACCOUNT={0}NT AUTHORITY\Network Service{0} /TCPENABLED=1 /NPENABLED=1 /IACCEPTSQLSERVERLICENSETERMS /SECURITYMODE=SQL /SAPWD={1} /SQLCOLLATION=Greek_CI_AI", ControlChars.Quote, "Sa#" & Guid.NewGuid.ToString("N"))
        Dim processSetup As New ProcessStartInfo(SQLEXPR_2019_setup, SQLEXPR_2019_arg)
        processSetup.UseShellExecute = True
        Dim ps = New Process()
        ps.StartInfo = processSetup
        ps.Start()
        ps.WaitForExit()
      Else
        AddText("-o φάκελος εγκατάστασης του sql 2019 δεν βρέθηκε.")
        AddText("Εγκατάσταση νέου SQL Server instance " & instanceName & " δεν ολοκληρώθηκε")
        Return False
      End If

      AddText("Εγκατάσταση νέου SQL Server instance " & instanceName & " ολοκληρώθηκε")
      Return True

    Catch ex As Exception
      AddText("Απέτυχε!")
      Return False
    End Try

  End Function

  ''' <summary>
  ''' With the flag True, an entry is the full date-time, the text and a line break. With False, it
  ''' is the short date, the text and a tab, so the next entry continues on the same line.
  ''' </summary>
  Public Sub _logFile(κειμενο As String, Optional αλλαγηΓραμμήςΜετά As Boolean = True)
    Dim txt As String
    If αλλαγηΓραμμήςΜετά = True Then
      txt = String.Format("{0}: {1}{2}", Date.Now.ToString, κειμενο, vbCrLf)
    Else
      txt = String.Format("{0}: {1}{2}", Date.Now.ToShortDateString, κειμενο, vbTab)
    End If
    mdl_readWriteText.ProcessWrite(_logtxt, txt)
  End Sub

  ''' <summary>
  ''' Called before almost every file operation. Each call recreates the install folder and its
  ''' SQLData subfolder if either is missing, then returns the folder; it returns an empty string
  ''' when creation throws.
  ''' </summary>
  Private Function _ΦακελοςAdaWeb() As String

    Try

      Dim direct As String = Path.GetDirectoryName(_ονομαΠρογραμματος)
      If Not Directory.Exists(direct) Then
        Directory.CreateDirectory(direct)
      End If

      Const sqlDataFolder = "SQLData"
      Dim sqlDataPath As String = direct & "\" & sqlDataFolder
      If Not Directory.Exists(sqlDataPath) Then
        Directory.CreateDirectory(sqlDataPath)
      End If

      Return direct

    Catch ex As Exception
      Return String.Empty
    End Try

  End Function


  ''' <summary>
  ''' Strips the .deploy suffix from every such file in the install tree, so "bin\a.dll.deploy"
  ''' becomes "bin\a.dll". Individual rename results are ignored; False comes back only if listing
  ''' the files throws.
  ''' </summary>
  Private Function μετονομασιες() As Boolean
    Try
      Const ext = "*.deploy"
      Dim πολλαDeploys As String() = IO.Directory.GetFiles(_ΦακελοςAdaWeb(), ext, SearchOption.AllDirectories)
      For Each αποDeploy As String In πολλαDeploys
        Dim σε As String = IO.Path.GetFileNameWithoutExtension(αποDeploy)
        σε = IO.Path.Combine(IO.Path.GetDirectoryName(αποDeploy), σε)
        μετονομασια(αποDeploy, σε)
      Next
      Return True
    Catch ex As Exception
      Return False
    End Try
  End Function

  ''' <summary>
  ''' An existing target is deleted first and the source then moved in. If the delete fails, the
  ''' second check finds the target still present and returns False, leaving both files in place. A
  ''' missing source also returns False.
  ''' </summary>
  Private Function μετονομασια(αποDeploy As String, σε As String) As Boolean


    If File.Exists(αποDeploy) = True And File.Exists(σε) = True Then
      Try
        If διαγραφη(σε) = True Then
          File.Move(αποDeploy, σε)
          Return True
        End If
      Catch exa As Exception
        Return False
      End Try
    End If


    If File.Exists(αποDeploy) = True And File.Exists(σε) = False Then
      Try
        File.Move(αποDeploy, σε)
        Return True
      Catch exa As Exception
        Return False
      End Try
    Else
      Return False
    End If

  End Function

  Private Function διαγραφη(αρχειο As String) As Boolean
    Try
      File.Delete(αρχειο)
      Return True
    Catch exa As Exception
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Downloads the manifest to forDownload_FromFTP.xml and keeps a copy of its "files" table with
  ''' two added working columns.
  ''' </summary>
  Private Function λήψηΑρχειου_forDownloadXML() As Boolean

    Dim fnFTP As String = _ΦακελοςAdaWeb() & "\forDownload_FromFTP.xml"

    Try

      Const fnHTTP = "forDownload.xml.deploy"
      If downloadFromHTTP(fnHTTP, fnFTP, True, False) Then
        Dim dsFTP As New DataSet()
        Const xmlTable As String = "files"

        dsFTP.ReadXml(fnFTP)
        _dtFTP = dsFTP.Tables(xmlTable).Copy()
        _dtFTP.Columns.Add("dateModifyOld", GetType(String))
        _dtFTP.Columns.Add("status", GetType(String))
        Dim keys(1) As DataColumn

        ' The key is subfolder plus fileName. Duplicate pairs in the manifest make this throw, so
        ' the function returns False.
        keys(0) = _dtFTP.Columns("subfolder")
        keys(1) = _dtFTP.Columns("fileName")
        _dtFTP.PrimaryKey = keys
        _dtFTP.AcceptChanges()

        Return True
      Else
        Return False
      End If

    Catch ex As Exception
      Return False
    End Try

  End Function

  ''' <summary>
  ''' Marks every row "to download", then searches the whole install tree for a local file with the
  ''' same name, ignoring subfolder; the first match decides the row's status.
  ''' </summary>
  Private Sub ενημέρωσηΣτηλών_status_dateModify()
    Try
      For Each rFTP As DataRow In _dtFTP.Rows
        Dim fnDeploy As String = rFTP("filename") & ".deploy"

        rFTP("status") = "to download"

        For Each f As String In System.IO.Directory.GetFiles(_ΦακελοςAdaWeb(), "*.*", System.IO.SearchOption.AllDirectories)

          Dim name = Path.GetFileName(f)

          If name & ".deploy" = fnDeploy Then

            ' The file time is rendered as yyyyMMddHHmm with zero padding; for example, month 3
            ' and minute 7 become "03" and "07", giving a 12-digit string.
            Dim y = Year(FileDateTime(f))
            Dim mH = Strings.Right("0" & CStr(Month(FileDateTime(f))), 2)
            Dim dd = Strings.Right("0" & CStr(DateAndTime.Day(FileDateTime(f))), 2)
            Dim hh = Strings.Right("0" & CStr(Hour(FileDateTime(f))), 2)
            Dim mm = Strings.Right("0" & CStr(Minute(FileDateTime(f))), 2)

            Dim dateModify_new = String.Format("{0}{1}{2}{3}{4}", CStr(y), mH, dd, hh, mm)
            Dim fdatemodify As String = rFTP("dateModify")
            rFTP("dateModifyOld") = dateModify_new

            Try

              ' The values are compared as strings. With equal-length digit strings this matches
              ' time order, so a manifest value later than the local file keeps "to download", and
              ' anything else gives "is ok".
              If fdatemodify > dateModify_new Then
                'αν η ημερομηνία ανανέωσης, που υπάρχει στο αρχείο του FTP, είναι ΜΕΤΑ από την υπάρχουσα τότε
                rFTP("status") = "to download"
              Else
                rFTP("status") = "is ok"
              End If
              ' Stops searching after the first file with a matching name.
              Exit For
            Catch
              ' If the comparison throws, the row stays marked for download and the search goes
              ' on.
              rFTP("status") = "to download"
            End Try

          End If

        Next

      Next

    Catch ex As Exception
      ' An error here ends the marking loop for the remaining rows.
      MsgBox(ex.ToString)
    End Try

    _dtFTP.AcceptChanges()

  End Sub


  Private Sub ληψηDeploys_εκκινηση()

    For Each rNew As DataRow In _dtFTP.Rows

      Try
        If rNew("status") = "to download" Then
          δημιουργίαΥποφακέλου(rNew)

          Dim fnLocal = φερεFnLocalFileName(rNew)

          ' The box is updated directly through Invoke rather than AddText, so these file names
          ' are not written to the log.
          TextBox1.Invoke(Sub()
                            TextBox1.Text = "Λήψη: " & fnLocal.Replace(".deploy", String.Empty)
                          End Sub)

          Dim fnHTTP = rNew("fileName") & ".deploy"

          If downloadFromHTTP(fnHTTP, fnLocal, True, False) = True Then

            rNew("status") = "downloaded"
            ' Stamps the file with the manifest's LastWriteTime; on a later run, ενημέρωσηΣτηλών
            ' reads the file's time through FileDateTime.
            Dim lw As Date = CDate(rNew("LastWriteTime"))
            File.SetLastWriteTime(fnLocal, lw)
          Else

            rNew("status") = "error"

          End If

        End If
      Catch ex As Exception
        MsgBox(ex.ToString)
        ' The failure text goes into the status column, and the loop continues with the next row.
        rNew("status") = "error: " & ex.ToString
      End Try

    Next

    _dtFTP.AcceptChanges()
  End Sub

  ''' <summary>
  ''' Any existing local file is deleted before downloading, so a failed download leaves no file at
  ''' that path. Returns True only when DownloadFile completes.
  ''' </summary>
  Private Function downloadFromHTTP(fnHTTP As String, fnLocal As String, ΜεΚαταγραφηΣτο_ληψειςLOG As Boolean, ΔιαγραφήΠροηγουμενουLOG As Boolean) As Boolean
    Try
      If File.Exists(fnLocal) Then
        File.Delete(fnLocal)
      End If

      Using client As New Net.WebClient
        client.DownloadFile(New Uri(_httpFullPath & fnHTTP), fnLocal)
        Return True

      End Using
    Catch ex As Exception
      Return False
    End Try
  End Function

  Private Sub δημιουργίαΥποφακέλου(rNew As DataRow)

    Dim sf As String = String.Empty

    Try
      ' The subfolder value is appended directly to the install folder, so a value like "\bin"
      ' gives a nested folder, and an empty value points at the install folder itself.
      sf = _ΦακελοςAdaWeb() & rNew("subfolder")
    Catch ex As Exception
      rNew("status") = "Πρόβλημα στην προετοιμασία ονόματος του φακέλου (subF): "
    End Try

    Try
      If Not Directory.Exists(sf) Then
        Directory.CreateDirectory(sf)
      End If

    Catch ex As Exception
      rNew("status") = "Πρόβλημα στην δημιουργία του φακέλου (subF): "
      MsgBox(ex.ToString)
    End Try
  End Sub

  Private Function φερεFnLocalFileName(rNew As DataRow) As String
    Try
      ' Builds install folder + subfolder + "\" + fileName + ".deploy"; for example, "\bin" and
      ' "a.dll" give "...\bin\a.dll.deploy". On error, the row's status records it and an empty
      ' path is returned.
      Return String.Format("{0}{1}\{2}", _ΦακελοςAdaWeb(), rNew("subfolder"), rNew("fileName")) & ".deploy"

    Catch ex As Exception
      rNew("status") = "Πρόβλημα στην προετοιμασία του fullPathName αρχείου .deploy (fn): "
      Return String.Empty
    End Try

  End Function


  Private Sub Button2_Click(sender As Object, e As EventArgs)
    Me.Close()
  End Sub

End Class
