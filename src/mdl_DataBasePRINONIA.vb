' Finds a local SQL Server instance and the PRINONIA database, builds Windows-authenticated
' connection strings, runs single statements against them, and restores PRINONIA from a backup
' file. υπαρχειInstancePRINONIA lists the instances it can see, logs them through the open
' mainForm, and returns the matching server name by reference. φερεConnectionString feeds both
' execution helpers, which open a new connection on each call and close it and clear its pool
' afterward. The existence check and the restore both connect to the master catalog, because
' PRINONIA may not exist yet.
Imports System.Data.SqlClient
Imports System.Data.Sql
Imports System.Reflection
Imports System.IO
Module mdl_DataBasePRINONIA

    ''' <summary>
    ''' Returns True only when a row's server name equals this machine's name and its instance name
    ''' matches instanceName, both compared in lower case. __serverName is then set to the
    ''' lower-cased server name and is left as it was otherwise. Logging needs a form named mainForm
    ''' to be open.
    ''' </summary>
    Public Function υπαρχειInstancePRINONIA(ByVal instanceName As String, ByRef __serverName As String) As Boolean
        υπαρχειInstancePRINONIA = False
        Try
            Dim instance As SqlDataSourceEnumerator = SqlDataSourceEnumerator.Instance
            Dim τοπικάInstances As DataTable = instance.GetDataSources()
            CType(Application.OpenForms("mainForm"), mainForm)._logFile($"Βρέθηκαν {τοπικάInstances.Rows.Count} instances:", True)
            For Each R As DataRow In τοπικάInstances.Rows
                CType(Application.OpenForms("mainForm"), mainForm)._logFile($"  {R("ServerName").ToString()}\{R("InstanceName").ToString()}", True)
            Next
            ' The match uses the machine name alone, so an instance reported under another host
            ' name is never treated as local.
            Dim currentServerName As String = LCase(My.Computer.Name)
            For Each R As DataRow In τοπικάInstances.Rows
                Dim serverName = LCase(R("ServerName").ToString())
                If currentServerName = serverName Then
                    Dim instName As String = ""
                    If Not R("InstanceName") Is Nothing Then
                        instName = R("InstanceName").ToString()
                        CType(Application.OpenForms("mainForm"), mainForm)._logFile($"  {serverName}\{instName}", True)
                        If LCase(instName) = LCase(instanceName) Then
                            __serverName = serverName
                            υπαρχειInstancePRINONIA = True
                            Exit Function
                        End If
                    End If
                End If
            Next
            ' Reached only when no row matched, and the function then returns False.
            CType(Application.OpenForms("mainForm"), mainForm)._logFile("  δεν βρέθηκε τοπικό instance", True)
        Catch ex As Exception
            ' Enumeration errors are shown to the user and the function returns False.
            CType(Application.OpenForms("mainForm"), mainForm)._logFile("Δεν βρέθηκε κανένα instance", True)
            MsgBox(ex.ToString)
        End Try
    End Function

    Public Function υπαρχειΒασηΔεδομένωνADA(ByVal fullInstanceName As String) As Boolean
        Try
            ' Only the count is used. A value above zero means the PRINONIA database is attached to
            ' the instance.
            Dim MyCommandString As String = "SELECT count(*) FROM master.dbo.sysdatabases WHERE [name] = 'PRINONIA'"
            ' Connects to Master rather than PRINONIA so the query works even when the database is
            ' absent.
            Dim MasterConn As String = φερεConnectionString(fullInstanceName, "Master")
            ' No message is shown on failure, and the result is then "0", which converts to 0 and
            ' gives False. A non-numeric result makes the conversion throw, and the catch also
            ' returns False.
            Dim χ As Integer = SQLExecuteFromStringReturnFirstValueOrError(MasterConn, MyCommandString, False, "0")
            If χ > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Defaults target the PRINONIA instance on the local machine (".") and the PRINONIA catalog.
    ''' Integrated security is used, so the string carries no user name or password. If building
    ''' fails, the error is shown and the function returns Nothing.
    ''' </summary>
    Public Function φερεConnectionString(Optional ByVal fullInstanceName As String = ".\PRINONIA", Optional dbName As String = "PRINONIA") As String
        Try
            Dim sb As New SqlConnectionStringBuilder
            sb.DataSource = fullInstanceName
            sb.IntegratedSecurity = True
            sb.InitialCatalog = dbName
            φερεConnectionString = sb.ConnectionString
        Catch ex As SqlException
            MsgBox(ex.ToString)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Runs one command and returns the first column of the first row as text. On any failure it
    ''' returns ReturnErrorString, and it shows the message only when ΝαΕπιστρέψωΜήνυμαΛάθους is
    ''' True.
    ''' </summary>
    Public Function SQLExecuteFromStringReturnFirstValueOrError(conStr As String, MyCommandString As String, ΝαΕπιστρέψωΜήνυμαΛάθους As Boolean, ReturnErrorString As String) As String
        Dim myConnection As New SqlConnection
        Dim myCommand As New SqlCommand
        myConnection.ConnectionString = conStr
        myCommand.CommandType = CommandType.Text
        myCommand.CommandText = MyCommandString
        myCommand.Connection = myConnection
        Dim state As ConnectionState = myConnection.State
        Try
            If myConnection.State = ConnectionState.Closed Then
                myConnection.Open()
            End If

            Dim scalar As Object = myCommand.ExecuteScalar()
            Dim resultScalar As String
            Try
                ' ExecuteScalar gives Nothing when no rows come back, so ToString throws and the
                ' inner catch turns it into "". A database NULL (DBNull) also gives "".
                resultScalar = scalar.ToString()
            Catch ex As Exception
                resultScalar = ""
            End Try


            If state = ConnectionState.Open Then
                myConnection.Close()
                SqlConnection.ClearPool(myConnection)
            End If

            Return resultScalar
        Catch ex As Exception
            If ΝαΕπιστρέψωΜήνυμαΛάθους Then
                MsgBox(ex.Message)
            End If
            myConnection.Close()
            SqlConnection.ClearPool(myConnection)
            Return ReturnErrorString
        Finally
            ' Finally runs on every path, so the connection is closed and its pool cleared whether
            ' the command succeeded or failed.
            myConnection.Close()
            SqlConnection.ClearPool(myConnection)
        End Try
    End Function

    ''' <summary>
    ''' Runs a batch that returns no rows, such as the RESTORE below. True means it finished without
    ''' an exception. A CommandTimeout of 0 lets long operations run with no time limit.
    ''' </summary>
    Public Function ExecuteNonQuery(conStr As String, cmdFileTXT As String, Optional μεΜηνυματα As Boolean = True) As Boolean
        Dim myConnection As New SqlConnection
        Dim myCommand As New SqlCommand
        myConnection.ConnectionString = conStr
        myCommand.CommandType = CommandType.Text
        myCommand.CommandText = cmdFileTXT
        myCommand.Connection = myConnection
        myCommand.CommandTimeout = 0
        Dim state As ConnectionState = myConnection.State
        Try
            myConnection.Open()
            SqlConnection.ClearPool(myConnection)
            myCommand.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            If μεΜηνυματα Then
                MsgBox(ex.Message)
            End If
            Return False
        Finally
            myConnection.Close()
            SqlConnection.ClearPool(myConnection)
        End Try
    End Function

    ''' <summary>
    ''' Restores the backup at pathFNbak as database PRINONIA on the local instance and places its
    ''' files under prinoniaPath\SQLData. Returns False on any failure, and ExecuteNonQuery shows
    ''' SQL errors in a message box.
    ''' </summary>
    Public Function δημιουργιαΝεαςΒασηςADA_αποAdam2BAK(ByVal serverName As String, ByVal instanceName As String, ByVal pathFNbak As String, ByVal prinoniaPath As String) As Boolean
        Try
            Dim _newPRINONIAName As String = "PRINONIA"
            Dim sqlDataPath As String = $"{prinoniaPath}\SQLData"
            ' Picks a file base name not yet used in SQLData. When a file named exactly like the
            ' current name exists, that file's index is appended and the scan restarts. For
            ' example, with PRINONIA.mdf at index 0 the name becomes PRINONIA0, and if
            ' PRINONIA0.mdf is at index 2 it becomes PRINONIA02.
            Dim dbs() As String = Directory.GetFiles(sqlDataPath, "prinonia*.mdf", SearchOption.TopDirectoryOnly)
            If dbs.Length > 0 Then
                Do
                    For i As Integer = 0 To dbs.Length - 1
                        If Path.GetFileNameWithoutExtension(dbs(i)) = _newPRINONIAName Then
                            _newPRINONIAName &= i.ToString
                            Continue Do
                        End If
                    Next
                    Exit Do
                Loop
            End If
            Dim fullInstanceName As String = $".\{instanceName}"
            ' The backup must contain the logical files adam2 and adam2_log. For example, with
            ' prinoniaPath C:\App and the name PRINONIA, the data file goes to
            ' C:\App\SQLData\PRINONIA.mdf. STATS = 5 reports progress every 5 percent.
            Dim εντολήRestore As String = " 
                                    RESTORE DATABASE [PRINONIA] FROM  DISK = N'{0}' WITH  FILE = 1
                                    ,  MOVE N'adam2'     TO N'{1}\SQLData\{2}.mdf'
                                    ,  MOVE N'adam2_log' TO N'{1}\SQLData\{2}_log.ldf'
                                    ,  NOUNLOAD,  STATS = 5
                                "

            εντολήRestore = String.Format(εντολήRestore, Replace(pathFNbak, "'", "''"), Replace(prinoniaPath, "'", "''"), _newPRINONIAName)

            ' Both paths were formatted in with single quotes doubled, so a quote in a folder name
            ' stays inside the N'...' literals. The restore runs against master because the target
            ' database cannot be the connection's own catalog while it is being restored.
            Dim MasterConn As String = φερεConnectionString(fullInstanceName, "Master")

            Dim success As Boolean = ExecuteNonQuery(MasterConn, εντολήRestore, True)

            Return success
        Catch ex As Exception
            Return False
        End Try
    End Function

End Module
