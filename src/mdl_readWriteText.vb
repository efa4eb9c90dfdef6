' Appends text to files and reads it back, both in code page 1253, so what ProcessWrite stores
' ProcessRead returns unchanged.
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.IO
Imports System.Text
Module mdl_readWriteText

    Sub ProcessWrite(ByVal filePath As String, ByVal text As String)
        ' The True argument appends to an existing file instead of replacing it.
        My.Computer.FileSystem.WriteAllText(filePath, text, True, System.Text.Encoding.GetEncoding(1253))
    End Sub

    Function ProcessRead(ByVal filePath As String) As String
        ' A missing file and a read failure both return a string instead of throwing. On failure
        ' the string is the exception message.
        If Not System.IO.File.Exists(filePath) Then Return ""
        Try
            Return ReadText(filePath)
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    Private Function ReadText(ByVal filePath As String) As String
        Using FS As New FileStream(filePath, FileMode.Open, FileAccess.Read, FileShare.Read, 4096, True)
            Dim sb As New StringBuilder
            ' Chunks decode independently because code page 1253 maps each byte to one character,
            ' so no character is split across reads.
            Dim b(4095) As Byte
            Dim bytesRead = FS.Read(b, 0, b.Length)
            While bytesRead <> 0
                ' Each chunk is decoded from code page 1253, in which ProcessWrite writes.
                sb.Append(System.Text.Encoding.GetEncoding(1253).GetString(b, 0, bytesRead))
                bytesRead = FS.Read(b, 0, b.Length)
            End While

            Return sb.ToString
        End Using
    End Function

End Module
