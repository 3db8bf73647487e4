Imports System.Net
Imports System.IO
Imports System.IO.Stream
Imports System.Text
Imports System.Windows.Forms
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System

Module ModHttp
    ''' <summary>
    ''' HTTPGetFic registers this as the process-wide ServicePointManager validation callback
    ''' whenever the server path starts with https.
    ''' </summary>
    Public Function AcceptPelvimexCertifications(ByVal sender As Object, ByVal certification As X509Certificate, ByVal chain As X509Chain, ByVal sslPolicyErrors As System.Net.Security.SslPolicyErrors) As Boolean
        ' Renvoyer true pour forcer si la savasserver accepte
        Return True
    End Function

    Private Sub SetAllowUnsafeHeaderParsing()
        'Get the assembly that contains the internal class
        Dim aSettingsSection As New System.Net.Configuration.SettingsSection
        Dim aNetAssembly As System.Reflection.Assembly
        aNetAssembly = System.Reflection.Assembly.GetAssembly(aSettingsSection.GetType())
        'Use the assembly in order to get the internal type for the internal class
        Dim aSettingsType As System.Type
        aSettingsType = aNetAssembly.GetType("System.Net.Configuration.SettingsSectionInternal")
        'Use the internal static property to get an instance of the internal settings class.
        'If the static instance isn't created allready the property will create it for us.
        Dim aArgs As Object()
        Dim anInstance As Object
        anInstance = aSettingsType.InvokeMember("Section", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.GetProperty, Nothing, Nothing, aArgs)
        'Locate the private bool field that tells the framework is unsafe header parsing should be allowed or not
        Dim aUseUnsafeHeaderParsing As System.Reflection.FieldInfo
        aUseUnsafeHeaderParsing = aSettingsType.GetField("useUnsafeHeaderParsing", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance)
        aUseUnsafeHeaderParsing.SetValue(anInstance, True)
    End Sub

    ''' <summary>
    ''' Downloads aSrvPath plus aFileName by GET and streams it into aLocalPath plus aFileName,
    ''' overwriting any local copy. Failures show a modal MsgRao dialog with the message and stack
    ''' trace instead of throwing. The return value is S, which is never assigned, so the result is
    ''' an empty string in every case.
    ''' </summary>
    Public Function HTTPGetFic(aSrvPath As String, ByVal aLocalPath As String, ByVal aFileName As String) As String
        Dim ReadBuff As Byte() = New Byte(16383) {}
        Dim S As String = ""
        ' The server side uses forward slashes, and aSrvPath is simply concatenated, so it must
        ' end with a separator.
        aFileName = aFileName.Replace("\", "/")
        Try
            If aSrvPath.StartsWith("https") Then
                ' mise en place pour https / savasserver
                ServicePointManager.ServerCertificateValidationCallback = New System.Net.Security.RemoteCertificateValidationCallback(AddressOf AcceptPelvimexCertifications)
            End If
            Dim req As HttpWebRequest
            Dim resp As HttpWebResponse
            req = CType(WebRequest.Create(aSrvPath + aFileName), HttpWebRequest)
            ' A proxy is set unless a fixed marker file exists; WebProxy's second argument
            ' bypasses the proxy for local addresses.
            If Not File.Exists("C:\Pelvimex\compta\exe\proxybypass.txt") Then
                req.Proxy = New WebProxy("http://127.0.0.1:80", True)
            End If
            resp = CType(req.GetResponse(), HttpWebResponse)

            Dim sr As BinaryReader = New BinaryReader(resp.GetResponseStream())
            Dim outs As Stream
            Dim bw As BinaryWriter
            ' FileMode.Create truncates any existing file; the local folder must already exist, or
            ' File.Open throws into the catch.
            outs = File.Open(aLocalPath + aFileName.Replace("/", "\"), FileMode.Create, FileAccess.Write, FileShare.ReadWrite)
            bw = New BinaryWriter(outs)
            ' Copies chunks of up to 16384 bytes until Read returns 0 at end of stream; a
            ' 40000-byte body takes at least three reads plus that final zero read.
            Dim nRead As Integer = sr.Read(ReadBuff, 0, 16384)
            While nRead > 0
                bw.Write(ReadBuff, 0, nRead)
                nRead = sr.Read(ReadBuff, 0, 16384)
            End While
            ' Closing the reader closes the response stream, and closing the writer flushes the
            ' file.
            sr.Close()
            bw.Close()
        Catch Ex As Exception
            ' ShowDialog is modal, so the caller blocks until the user dismisses the error.
            Dim dlg As New MsgRao
            dlg.TextMsg = "Fichier non trouvée :" + aFileName + vbCrLf + vbCrLf + Ex.Message + vbCrLf + Ex.StackTrace
            dlg.AsBtAnnul = 0
            dlg.AsBtNon = 0
            dlg.ShowDialog()
            dlg.Dispose()
        End Try
        Return S
    End Function

    ''' <summary>
    ''' Does the same GET and save as HTTPGetFic but takes a full URL and a full local path. It
    ''' applies no slash conversion and registers no https callback. Its proxy marker file is
    ''' resolved against the current directory. It also always returns an empty string.
    ''' </summary>
    Function HTTPGetFicRename(aSrvFile As String, ByVal aLocalFile As String) As String
        Dim ReadBuff As Byte() = New Byte(16383) {}
        Dim S As String = ""
        Try
            Dim req As HttpWebRequest
            Dim resp As HttpWebResponse
            req = CType(WebRequest.Create(aSrvFile), HttpWebRequest)
            If Not File.Exists(".\NoProxy.txt") Then
                req.Proxy = New WebProxy("http://127.0.0.1:80", True)
            End If
            resp = CType(req.GetResponse(), HttpWebResponse)

            Dim sr As BinaryReader = New BinaryReader(resp.GetResponseStream())
            Dim outs As Stream
            Dim bw As BinaryWriter

            outs = File.Open(aLocalFile, FileMode.Create, FileAccess.Write, FileShare.ReadWrite)
            bw = New BinaryWriter(outs)
            Dim nRead As Integer = sr.Read(ReadBuff, 0, 16384)
            While nRead > 0
                bw.Write(ReadBuff, 0, nRead)
                nRead = sr.Read(ReadBuff, 0, 16384)
            End While
            sr.Close()
            bw.Close()
        Catch Ex As Exception
            Dim dlg As New MsgRao
            ' Unlike HTTPGetFic, the message omits the stack trace.
            dlg.TextMsg = "Fichier non trouvée :" + aSrvFile + vbCrLf + vbCrLf + Ex.Message
            dlg.AsBtAnnul = 0
            dlg.AsBtNon = 0
            dlg.ShowDialog()
            dlg.Dispose()
        End Try
        Return S
    End Function

    ''' <summary>
    ''' Uploads the text by PUT to aSrvPath plus aFileName plus ".rtf", encoded as Latin-1 like
    ''' SetFic. The proxy is always set here, with no marker-file check. Any failure is reported by
    ''' MsgBox rather than thrown.
    ''' </summary>
    Public Sub HTTPSetFic(ByVal aSrvPath As String, ByVal aFileName As String, ByVal BlocRtf As String)
        aFileName = aFileName.Replace("\", "/")
        Try
            Dim req As HttpWebRequest
            Dim resp As HttpWebResponse
            req = CType(WebRequest.Create(aSrvPath + aFileName + ".rtf"), HttpWebRequest)
            req.Proxy = New WebProxy("http://127.0.0.1:80", True)
            req.Method = "PUT"
            Dim bytes As Byte() = Encoding.GetEncoding(28591).GetBytes(BlocRtf)
            ' ContentLength must be set before GetRequestStream and must equal the bytes written,
            ' or the request fails.
            req.ContentLength = bytes.Length
            Dim reqStream As Stream = req.GetRequestStream()
            reqStream.Write(bytes, 0, bytes.Length)
            reqStream.Close()
            ' GetResponse sends the request and throws on an error status, which reaches the
            ' catch; the response body is not needed and is closed at once.
            resp = CType(req.GetResponse(), HttpWebResponse)
            resp.Close()
        Catch
            MsgBox("Ecriture du fichier impossible :" + aFileName)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the local file through GetFic and PUTs its content to the full URL aDestFile. A
    ''' missing or unreadable source gives an empty string, so an empty body is still uploaded.
    ''' </summary>
    Public Sub HTTPSetFicRename(ByVal aSrcFile As String, ByVal aDestFile As String)
        Dim BlocRtf As String = GetFic(aSrcFile)
        Try
            Dim req As HttpWebRequest
            Dim resp As HttpWebResponse
            req = CType(WebRequest.Create(aDestFile), HttpWebRequest)
            req.Proxy = New WebProxy("http://127.0.0.1:80", True)
            req.Method = "PUT"
            Dim bytes As Byte() = Encoding.GetEncoding(28591).GetBytes(BlocRtf)
            req.ContentLength = bytes.Length
            Dim reqStream As Stream = req.GetRequestStream()
            reqStream.Write(bytes, 0, bytes.Length)
            reqStream.Close()
            resp = CType(req.GetResponse(), HttpWebResponse)
            resp.Close()
        Catch
            MsgBox("Ecriture du fichier impossible :" + aDestFile)
        End Try
    End Sub


    ''' <summary>
    ''' Sends DELETE for aSrvPath plus aFileName plus ".rtf", the same URL HTTPSetFic writes, so
    ''' both need the same arguments to target one file; failure is reported by MsgBox.
    ''' </summary>
    Public Sub HTTPDelFic(ByVal aSrvPath As String, ByVal aFileName As String)
        aFileName = aFileName.Replace("\", "/")
        Try
            Dim req As HttpWebRequest
            req = CType(WebRequest.Create(aSrvPath + aFileName + ".rtf"), HttpWebRequest)
            req.Proxy = New WebProxy("http://127.0.0.1:80", True)
            req.Method = "DELETE"
            Dim resp As HttpWebResponse
            resp = CType(req.GetResponse(), HttpWebResponse)
            resp.Close()
        Catch
            MsgBox("Suppression du fichier impossible :" + aFileName)
        End Try
    End Sub
End Module
