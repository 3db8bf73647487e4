Imports System.IO
Imports System.Text

Module ModFic

    ''' <summary>
    ''' Returns the whole file decoded as Latin-1 (code page 28591, one byte per character). It
    ''' returns an empty string if the file is missing or unreadable. Forward slashes are turned
    ''' into backslashes first.
    ''' </summary>
    Public Function GetFic(ByVal aRefAddr As String) As String
        Dim S As String = ""
        Try
            aRefAddr = aRefAddr.Replace("/", "\")
            If File.Exists(aRefAddr) Then
            Dim ins As Stream
            ins = File.Open(aRefAddr, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            Dim sr As New StreamReader(ins, System.Text.Encoding.GetEncoding(28591))
            S = sr.ReadToEnd
            sr.Close()
            End If
        Catch ex As Exception

        End Try
        Return S
    End Function

    ''' <summary>
    ''' Creates or truncates the file and writes the text as Latin-1 bytes, the inverse of GetFic;
    ''' any failure is silently ignored.
    ''' </summary>
    Public Sub SetFic(ByVal aRefAddr As String, ByVal BlocRtf As String)
        Try
            aRefAddr = aRefAddr.Replace("/", "\")
            Dim outs As Stream
            outs = File.Open(aRefAddr, FileMode.Create, FileAccess.Write, FileShare.ReadWrite)
            Try
                ' Characters outside Latin-1 cannot round-trip and are written as '?' by the
                ' default encoder fallback.
                Dim b() As Byte = System.Text.Encoding.GetEncoding(28591).GetBytes(BlocRtf)
                outs.Write(b, 0, b.Length)
            Catch ex As Exception
            End Try
            outs.Close()
        Catch ex As Exception
        End Try
    End Sub

End Module
