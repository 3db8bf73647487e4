Imports System.Windows.Forms

' Closes the first modal dialog (MsgRao or MsgBox) that opens while it runs, keeping the texts it showed.
Friend Class DialogCloser
    Inherits Timer

    Public Dialog As Form
    Public Texts As New List(Of String)

    Public Sub New()
        Interval = 100
        Start()
    End Sub

    Protected Overrides Sub OnTick(ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms
            If f.Modal Then
                [Stop]()
                Dialog = f
                For Each c As Control In f.Controls
                    If c.Visible Then Texts.Add(c.Text)
                Next
                f.Close()
                Return
            End If
        Next
    End Sub

    Public Shared Function During(ByVal job As Action) As DialogCloser
        Using closer As New DialogCloser
            job()
            Return closer
        End Using
    End Function

End Class
