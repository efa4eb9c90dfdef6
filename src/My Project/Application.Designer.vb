Namespace My

  Partial Friend Class MyApplication

    Protected Overrides Sub OnCreateMainForm()
      Me.MainForm = Global.PelraTec.mainForm
    End Sub

  End Class

End Namespace
