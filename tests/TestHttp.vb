Imports System.IO
Imports System.Net
Imports Xunit

' Runs against the test server that tests/run starts (tests/nginx.conf).
Public Class TestHttp

    ''' <summary>
    ''' Plain and TLS ports of the same local test server; the trailing slash lets tests append
    ''' relative paths directly.
    ''' </summary>
    Const Srv As String = "http://127.0.0.1:58080/"
    Const SrvSsl As String = "https://127.0.0.1:58443/"

    Private Shared Function Fetch(ByVal url As String) As String
        ' Code page 28591 is Latin-1, so accented text comes back one byte per character, as
        ' SetFic writes it; the null proxy sends requests straight to loopback.
        Using wc As New WebClient With {.Proxy = Nothing, .Encoding = Text.Encoding.GetEncoding(28591)}
            Return wc.DownloadString(url)
        End Using
    End Function

    ''' <summary>
    ''' Seeds server content with a raw PUT so each test starts from a known file.
    ''' </summary>
    Private Shared Sub Put(ByVal url As String, ByVal text As String)
        Using wc As New WebClient With {.Proxy = Nothing}
            wc.UploadString(url, "PUT", text)
        End Using
    End Sub

    Private Shared Function NewFolder() As String
        ' A fresh random temp folder per call keeps runs apart; the trailing slash is there
        ' because callers concatenate names onto it.
        Return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName & "/"
    End Function

    <Fact>
    Sub HTTPGetFicCopiesTheFileOverHttpAndHttps()
        ' Seeded once over plain HTTP; the TLS pass expects the same file, so both ports must
        ' serve one root.
        Put(Srv & "get/doc.rtf", "{\rtf1 get}")
        For Each server As String In {Srv, SrvSsl}
            Dim local As String = NewFolder()
            ' The local subfolder is created before the download, so the test only checks that the
            ' file lands in it.
            Directory.CreateDirectory(local & "get")
            ' The caller passes a backslash path, yet the file is read back from the matching
            ' forward-slash path; a null Dialog means no message appeared.
            Assert.Null(DialogCloser.During(Sub() HTTPGetFic(server, local, "get\doc.rtf")).Dialog)
            Assert.Equal("{\rtf1 get}", File.ReadAllText(local & "get/doc.rtf"))
        Next
    End Sub

    <Fact>
    Sub HTTPGetFicOfAMissingFileShowsMsgRaoWithOK()
        Dim shown As DialogCloser = DialogCloser.During(Sub() HTTPGetFic(Srv, NewFolder(), "absent.rtf"))
        Assert.IsType(Of MsgRao)(shown.Dialog)
        ' Texts(0) is the message text; the only other visible control text must be "OK", so the
        ' Non and Annul buttons are hidden.
        Assert.StartsWith("Fichier non trouvée :absent.rtf", shown.Texts(0))
        Assert.Equal({"OK"}, shown.Texts.Skip(1))
    End Sub

    <Fact>
    Sub HTTPGetFicRenameWritesTheLocalName()
        Put(Srv & "rename.rtf", "{\rtf1 rename}")
        Dim local As String = NewFolder() & "autre.rtf"
        ' Unlike HTTPGetFic, this takes a full URL and a full local file path, so the local name
        ' can differ from the remote one.
        Assert.Null(DialogCloser.During(Sub() HTTPGetFicRename(Srv & "rename.rtf", local)).Dialog)
        Assert.Equal("{\rtf1 rename}", File.ReadAllText(local))
    End Sub

    <Fact>
    Sub HTTPSetFicPutsTheTextAsRtf()
        ' The name is given without an extension and read back as set/doc.rtf; the accent must
        ' survive the round trip.
        Assert.Null(DialogCloser.During(Sub() HTTPSetFic(Srv, "set\doc", "{\rtf1 été}")).Dialog)
        Assert.Equal("{\rtf1 été}", Fetch(Srv & "set/doc.rtf"))
        ' the server refuses a document under a file: the error is shown
        Assert.NotNull(DialogCloser.During(Sub() HTTPSetFic(Srv, "set\doc.rtf\sous", "{\rtf1}")).Dialog)
    End Sub

    <Fact>
    Sub HTTPSetFicRenamePutsTheLocalFile()
        Dim local As String = NewFolder() & "local.rtf"
        SetFic(local, "{\rtf1 déjà}")
        Assert.Null(DialogCloser.During(Sub() HTTPSetFicRename(local, Srv & "setrename.rtf")).Dialog)
        Assert.Equal("{\rtf1 déjà}", Fetch(Srv & "setrename.rtf"))
        ' Creating a path under an existing file fails on the server, and that failure must
        ' surface as a dialog.
        Assert.NotNull(DialogCloser.During(Sub() HTTPSetFicRename(local, Srv & "setrename.rtf/sous.rtf")).Dialog)
    End Sub

    <Fact>
    Sub HTTPDelFicRemovesTheRtfAndShowsMsgBoxWithoutServer()
        Put(Srv & "del.rtf", "{\rtf1 del}")
        Assert.Null(DialogCloser.During(Sub() HTTPDelFic(Srv, "del")).Dialog)
        ' Once deleted, a GET must fail; WebClient raises WebException and the response carries
        ' the 404.
        Dim e As WebException = Assert.Throws(Of WebException)(Sub() Fetch(Srv & "del.rtf"))
        Using r As HttpWebResponse = CType(e.Response, HttpWebResponse)
            Assert.Equal(HttpStatusCode.NotFound, r.StatusCode)
        End Using
        ' Nothing listens on loopback port 1, so the request fails and a dialog must appear.
        Assert.NotNull(DialogCloser.During(Sub() HTTPDelFic("http://127.0.0.1:1/", "del")).Dialog)
    End Sub

End Class
