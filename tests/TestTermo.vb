Imports System.Threading
Imports System.Windows.Forms
Imports Xunit

Public Class TestTermo

    <Fact>
    Sub StartThermoShowsTheMovingBarAndEndThermoHidesIt()
        gRaoTermo.StartThermo(10)
        Dim limit As Date = Now.AddSeconds(10)
        ' Pumps window messages until the bar leaves zero, capped at ten seconds so a stuck bar
        ' fails the asserts instead of hanging.
        While gRaoTermo.ProgressBar1.Value = 0 AndAlso Now < limit
            Application.DoEvents()
            Thread.Sleep(20)
        End While
        Assert.True(gRaoTermo.Visible)
        Assert.Equal("Ouverture du document en cours...", gRaoTermo.Label1.Text)
        ' After the first advance the bar must read exactly 5.
        Assert.Equal(5, gRaoTermo.ProgressBar1.Value)
        gRaoTermo.EndThermo()
        ' EndThermo fills the bar to 100 as well as hiding the form.
        Assert.Equal(100, gRaoTermo.ProgressBar1.Value)
        Assert.False(gRaoTermo.Visible)
    End Sub

    <Fact>
    Sub ShowMeTakesTheTextAndWidensAndHideMeHides()
        gRaoTermo.ShowMe("Enregistrement du document sur le serveur en cours...")
        Assert.True(gRaoTermo.Visible)
        Assert.Equal("Enregistrement du document sur le serveur en cours...", gRaoTermo.Label1.Text)
        ' The form is sized from the label: its width is the label's width plus 30, so the whole
        ' message stays visible.
        Assert.Equal(gRaoTermo.Label1.Width + 30, gRaoTermo.Width)
        gRaoTermo.HideMe()
        Assert.False(gRaoTermo.Visible)
    End Sub

End Class
