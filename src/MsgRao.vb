''' <summary>
''' Message dialog: callers set TextMsg and the two button flags before showing it, and on Load a
''' zero flag hides that button.
''' </summary>
Public Class MsgRao

    Public TextMsg As String = ""
    Public AsBtAnnul As Integer = 1
    Public AsBtNon As Integer = 1

    Private Sub MsgRao_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextBox1.Text = TextMsg
        BtNon.Visible = AsBtNon <> 0
        BtAnnul.Visible = AsBtAnnul <> 0
    End Sub

End Class
