''' <summary>
''' Shows a progress dialog that fades in and out, driven by a timer. StartThermo arms the timer.
''' Its first tick shows gRaoTermo with a fixed message and drops the interval to 250 ms, and later
''' ticks advance the bar. EndThermo stops and disposes that timer, fills the bar and fades the
''' dialog out, so it must follow StartThermo.
''' </summary>
Public Class FormTermo

    Public Sub ShowMe(ByVal aDisplayLabel As String)
        If aDisplayLabel <> "" Then
            Label1.Text = aDisplayLabel
            Me.Width = Label1.Width + 30
        End If
        ProgressBar1.Value = 0
        Me.Opacity = 0
        Me.Show()
        Me.Activate()
        For i As Integer = 0 To 10
            Me.Opacity = i / 10
            gRaoTermo.Refresh()
            Windows.Forms.Application.DoEvents()
            System.Threading.Thread.Sleep(50)
        Next i
    End Sub

    Public Sub HideMe()
        If Not Visible Then Exit Sub
        For i As Integer = 10 To 0 Step -1
            Me.Opacity = i / 10
            Windows.Forms.Application.DoEvents()
            System.Threading.Thread.Sleep(50)
        Next i
        Hide()
    End Sub

    Public WithEvents gThermoTimer As System.Windows.Forms.Timer
    ''' <summary>
    ''' If EndThermo runs before the first tick, which comes aDelay ms after this call, the dialog
    ''' is never shown and HideMe returns at once.
    ''' </summary>
    Public Sub StartThermo(ByVal aDelay As Integer)
        gThermoTimer = New System.Windows.Forms.Timer
        gThermoTimer.Interval = aDelay
        gThermoTimer.Start()
        Windows.Forms.Application.DoEvents()
    End Sub
    Public Sub EndThermo()
        gThermoTimer.Stop()
        gThermoTimer.Dispose()
        gRaoTermo.ProgressBar1.Value = 100
        gRaoTermo.Refresh()
        gRaoTermo.HideMe()
    End Sub


    Private Sub gThermoTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles gThermoTimer.Tick
        If Not gRaoTermo.Visible Then
            gRaoTermo.ShowMe("Ouverture du document en cours...")
            Windows.Forms.Application.DoEvents()
            gThermoTimer.Interval = 250
        Else
            If gRaoTermo.ProgressBar1.Value = 100 Then
                gRaoTermo.ProgressBar1.Value = 0
            Else
                ' Twenty 5-point steps take the bar from 0 to 100, and the next tick resets it to
                ' 0.
                gRaoTermo.ProgressBar1.Increment(5)
                gRaoTermo.Refresh()
            End If
        End If
    End Sub

End Class
