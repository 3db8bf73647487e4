Imports System.IO
Imports Xunit

Public Class TestFic

    <Fact>
    Sub CrypterEnMD5GivesTheUpperCaseHexOfTheFile()
        Dim f As String = Path.GetTempFileName()
        File.WriteAllText(f, "abc")
        ' The expected value is the MD5 of the three bytes "abc", in upper-case hex.
        Assert.Equal("900150983CD24FB0D6963F7D28E17F72", CrypterEnMD5(f))
        ' A missing file yields an empty string instead of an exception.
        Assert.Equal("", CrypterEnMD5(f & ".absent"))
    End Sub

    <Fact>
    Sub SetFicAndGetFicKeepAccentsInLatin1()
        Dim f As String = Path.GetTempFileName()
        SetFic(f, "Déjà")
        ' Four characters give four bytes, so each accent is stored as one Latin-1 byte rather
        ' than a multi-byte UTF-8 sequence.
        Assert.Equal(New Byte() {&H44, &HE9, &H6A, &HE0}, File.ReadAllBytes(f))
        Assert.Equal("Déjà", GetFic(f))
        Assert.Equal("", GetFic(f & ".absent"))
    End Sub

End Class
