Imports System.Data.SqlClient
Imports PelraTec

''' <summary>The database step's paths that run without a SQL Server and show no message box.</summary>
Public Class DataBaseTests

  <Fact>
  Public Sub ConnectionStringUsesWindowsAuthenticationWithTheGivenOrDefaultServerAndCatalog()
    ' Given a server and a catalog, the builder must read them back unchanged, with Integrated
    ' Security set.
    Dim given As New SqlConnectionStringBuilder(mdl_DataBasePRINONIA.φερεConnectionString("pc\adaweb", "Master"))
    Assert.True(given.IntegratedSecurity)
    Assert.Equal("pc\adaweb", given.DataSource)
    Assert.Equal("Master", given.InitialCatalog)

    ' With no arguments, the local PRINONIA instance and a catalog of the same name are used.
    Dim defaults As New SqlConnectionStringBuilder(mdl_DataBasePRINONIA.φερεConnectionString())
    Assert.Equal(".\PRINONIA", defaults.DataSource)
    Assert.Equal("PRINONIA", defaults.InitialCatalog)
  End Sub

  <Fact>
  Public Sub DatabaseIsNotFoundOnAServerThatRefuses()
    ' Port 1 on the loopback has no listener, so the connection is refused; the function must
    ' return False rather than raise.
    Assert.False(mdl_DataBasePRINONIA.υπαρχειΒασηΔεδομένωνADA("tcp:127.0.0.1,1"))
  End Sub

  <Fact>
  Public Sub RestoreFailsWithoutASqlDataFolder()
    ' The folder is created empty, so the backup path inside it names no file; the call must
    ' report False, and the Finally removes the folder even when the assertion fails.
    Dim folder = Path.Combine(Path.GetTempPath(), "pelratec-" & Guid.NewGuid().ToString("N"))
    Directory.CreateDirectory(folder)
    Try
      Assert.False(mdl_DataBasePRINONIA.δημιουργιαΝεαςΒασηςADA_αποAdam2BAK(".", "adaweb", Path.Combine(folder, "Adam2.bak"), folder))
    Finally
      Directory.Delete(folder, True)
    End Try
  End Sub

End Class
