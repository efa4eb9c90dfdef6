Imports PelraTec

Public Class AfmDialogTests

  <Fact>
  Public Sub CheckDigitColoursTheFieldAndOkWritesTheTypedText()
    ' A unique file name per run, so the dialog never finds an afm.txt left by another test.
    Dim afmFile = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & "-afm.txt")
    Try
      Using dialog As New xf_στοιχειαΑδειαςΧρησης(afmFile)
        dialog.Show()
        ' The test expects the first number to pass the check and colour the box light green, and
        ' the same number with its last digit changed to fail and turn it white.
        dialog.αφμButtonEdit.Text = "123456783"
        Assert.Equal(Color.LightGreen, dialog.αφμButtonEdit.BackColor)
        dialog.αφμButtonEdit.Text = "123456784"
        Assert.Equal(Color.White, dialog.αφμButtonEdit.BackColor)
        ' OK is clicked with the failing number, and the file checked after the Using block must
        ' still hold exactly that typed text.
        dialog.οκ_SimpleButton.PerformClick()
      End Using
      Assert.Equal("123456784", File.ReadAllText(afmFile))
    Finally
      File.Delete(afmFile)
    End Try
  End Sub

End Class
