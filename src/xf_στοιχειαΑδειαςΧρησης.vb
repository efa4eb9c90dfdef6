' Provides an ΑΦΜ entry form that turns the field light green while its text passes a mod-11
' check-digit test. On OK it saves the entered text to the path given to the constructor. The
' colour check runs on each edit, but saving does not depend on it.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.DXErrorProvider

Public Class xf_στοιχειαΑδειαςΧρησης
    ''' <summary>
    ''' Target file path, set once in the constructor.
    ''' </summary>
    Private _pfn As String
    Public Sub New(pfn As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _pfn = pfn
    End Sub


    Private Sub αφμButtonEdit_EditValueChanged(sender As Object, e As EventArgs) Handles αφμButtonEdit.EditValueChanged
        Try
            ' A Nothing EditValue throws on ToString, so the catch turns the text red.
            If ΈλεγχοςΟρθότηταςΑΦΜ(αφμButtonEdit.EditValue.ToString) = False Then
                αφμButtonEdit.BackColor = Color.White
            Else
                αφμButtonEdit.BackColor = Color.LightGreen
            End If

        Catch ex As Exception
            αφμButtonEdit.ForeColor = Color.Red
            αφμButtonEdit.BackColor = Color.White
        End Try
    End Sub

    Private Function ΈλεγχοςΟρθότηταςΑΦΜ(MyAfm As String) As Boolean
        ΈλεγχοςΟρθότηταςΑΦΜ = False

        Try
            ' ΕΛΕΓΧΟΣ ΟΡΘΟΤΗΤΑΣ ΑΦΜ
            If MyAfm <> "" Then
                If Len(MyAfm) = 9 Then
                    ' Digits one to eight get weights 256 down to 2; a non-digit makes CInt throw,
                    ' and the catch shows a message and returns False.
                    Dim Afm_S As Integer = CInt(Mid(MyAfm, 1, 1)) * 256
                    Afm_S = Afm_S + CInt(Mid(MyAfm, 2, 1)) * 128
                    Afm_S = Afm_S + CInt(Mid(MyAfm, 3, 1)) * 64
                    Afm_S = Afm_S + CInt(Mid(MyAfm, 4, 1)) * 32
                    Afm_S = Afm_S + CInt(Mid(MyAfm, 5, 1)) * 16
                    Afm_S = Afm_S + CInt(Mid(MyAfm, 6, 1)) * 8
                    Afm_S = Afm_S + CInt(Mid(MyAfm, 7, 1)) * 4
                    Afm_S = Afm_S + CInt(Mid(MyAfm, 8, 1)) * 2

                    Dim Afm_Mod As Integer = Afm_S - (Int(Afm_S / 11) * 11)

                    If Afm_Mod = 10 Then Afm_Mod = 0

                    ' Example: "000000024" sums to 4, remainder 4, matching the ninth digit.
                    If (CStr(Afm_Mod) = Mid(MyAfm, 9, 1)) Then ' Θέτουμε την σύγκριση του τελευταίου χαρακτήρα του ΑΦΜ με το θετικό αποτέλεσμα στο αποτέλεσμα της συνάρτησης
                        ΈλεγχοςΟρθότηταςΑΦΜ = True
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Function

    Private Sub οκ_SimpleButton_Click(sender As Object, e As EventArgs) Handles οκ_SimpleButton.Click
        Try
            ' False replaces any existing content; errors are caught without notice.
            My.Computer.FileSystem.WriteAllText(_pfn, αφμButtonEdit.Text, False)
        Catch ex As Exception
        End Try
    End Sub


End Class
