<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class mainForm
  Inherits System.Windows.Forms.Form

  'Form overrides dispose to clean up the component list.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    Try
      If disposing AndAlso components IsNot Nothing Then
        components.Dispose()
      End If
    Finally
      MyBase.Dispose(disposing)
    End Try
  End Sub

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.Panel2 = New System.Windows.Forms.Panel()
    Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
    Me.TextBox1 = New System.Windows.Forms.TextBox()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.Panel2.SuspendLayout()
    Me.SuspendLayout()
    '
    'Panel2
    '
    Me.Panel2.Controls.Add(Me.ProgressBar1)
    Me.Panel2.Controls.Add(Me.TextBox1)
    Me.Panel2.Controls.Add(Me.Label3)
    Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
    Me.Panel2.Location = New System.Drawing.Point(0, 0)
    Me.Panel2.Name = "Panel2"
    Me.Panel2.Size = New System.Drawing.Size(625, 202)
    Me.Panel2.TabIndex = 6
    '
    'ProgressBar1
    '
    Me.ProgressBar1.Location = New System.Drawing.Point(67, 83)
    Me.ProgressBar1.Maximum = 7
    Me.ProgressBar1.Name = "ProgressBar1"
    Me.ProgressBar1.Size = New System.Drawing.Size(474, 39)
    Me.ProgressBar1.TabIndex = 9
    '
    'TextBox1
    '
    Me.TextBox1.BackColor = System.Drawing.SystemColors.Control
    Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.TextBox1.Location = New System.Drawing.Point(67, 128)
    Me.TextBox1.Multiline = True
    Me.TextBox1.Name = "TextBox1"
    Me.TextBox1.Size = New System.Drawing.Size(464, 35)
    Me.TextBox1.TabIndex = 8
    Me.TextBox1.TabStop = False
    '
    'Label3
    '
    Me.Label3.AutoSize = True
    Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
    Me.Label3.Location = New System.Drawing.Point(64, 40)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(432, 26)
    Me.Label3.TabIndex = 7
    Me.Label3.Text = "Η εγκατάσταση ενδέχεται να διαρκέσει αρκετή ώρα καθώς γίνεται αυτόματη λήψη " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "με" &
    "γάλου όγκου δεδομένων μέσω διαδικτύου."
    '
    'mainForm
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(625, 202)
    Me.ControlBox = False
    Me.Controls.Add(Me.Panel2)
    Me.Name = "mainForm"
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Λήψη"
    Me.Panel2.ResumeLayout(False)
    Me.Panel2.PerformLayout()
    Me.ResumeLayout(False)

  End Sub

  Friend WithEvents Panel2 As Panel
  Friend WithEvents Label3 As Label
  Friend WithEvents TextBox1 As TextBox
  Friend WithEvents ProgressBar1 As ProgressBar
End Class
