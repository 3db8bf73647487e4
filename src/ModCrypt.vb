Imports System.Security.Cryptography
Imports System
Imports System.IO

Module ModCrypt
    ''' <summary>
    ''' Returns the file's MD5 digest as 32 uppercase hex characters, or an empty string if the file
    ''' cannot be opened, read or hashed.
    ''' </summary>
    Public Function CrypterEnMD5(ByVal aFileName As String) As String
        Dim lMD5CryptoService As New MD5CryptoServiceProvider
        Dim cBuffer(), fBuffer() As Byte
        Try
            Dim lFile As New FileStream(aFileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            Dim lFileReader As New BinaryReader(lFile)
            ' Reads the whole file into memory; a length above Integer range makes CInt throw,
            ' which ends in the empty result.
            cBuffer = lFileReader.ReadBytes(CInt(lFile.Length))
            lFileReader.Close()
            lFile.Close()

            fBuffer = lMD5CryptoService.ComputeHash(cBuffer)
            lMD5CryptoService.Clear()

            Dim S As String = BitConverter.ToString(fBuffer, 0, fBuffer.Length)
            ' BitConverter gives text like "A1-B2", and dropping the dashes leaves "A1B2".
            S = S.Replace("-", "")
            Return S
        Catch ex As Exception

        End Try
        Return ""
    End Function
End Module
