''' <summary>
''' The main window: opens the real-time viewer, switches a program run on and off, and feeds the
''' viewer the instrument's reading every second.
''' </summary>
Public Class frmMain
    Public Enum AppStateNum
        APP_IDLE
        APP_PROGRAM_RUN
    End Enum

    ''' <summary>
    ''' Holds an AppStateNum member as an Integer; btnRun_Click is what switches it between APP_IDLE
    ''' and APP_PROGRAM_RUN.
    ''' </summary>
    Public intAppStat As Integer = AppStateNum.APP_IDLE
    Public mfLogData As New MeasFile

    Private measDevice As New MeasDevice
    Private swRun As New Stopwatch

    ''' <summary>
    ''' Checking shows the viewer. Unchecking closes it only while it is visible, so unchecking
    ''' after the viewer has already closed itself does nothing here.
    ''' </summary>
    Private Sub chkRealview_CheckedChanged(sender As Object, e As EventArgs) Handles chkRealview.CheckedChanged
        If chkRealview.Checked Then
            frmRealTimeViewer.Show()
        ElseIf frmRealTimeViewer.Visible Then
            frmRealTimeViewer.Close()
        End If
    End Sub

    Private Sub btnRun_Click(sender As Object, e As EventArgs) Handles btnRun.Click
        If intAppStat = AppStateNum.APP_IDLE Then
            intAppStat = AppStateNum.APP_PROGRAM_RUN
            ' Restart zeroes the elapsed time, so the seconds passed to the viewer count from this
            ' run's start. Stop in idle freezes that count.
            swRun.Restart()
            btnRun.Text = "停止"
        Else
            intAppStat = AppStateNum.APP_IDLE
            swRun.Stop()
            btnRun.Text = "実行"
        End If
    End Sub

    Private Sub tmrMeas_Tick(sender As Object, e As EventArgs) Handles tmrMeas.Tick
        Dim volt, curr As Double
        ' A reading is passed on only when the device gives one and the viewer is wanted. Integer
        ' division cuts the elapsed milliseconds to whole seconds, so 2999 ms gives 2.
        If measDevice.Read(volt, curr) AndAlso chkRealview.Checked Then
            frmRealTimeViewer.SetMeasData(volt, curr, swRun.ElapsedMilliseconds \ 1000)
        End If
    End Sub
End Class
