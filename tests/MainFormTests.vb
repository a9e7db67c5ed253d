Imports WindowsApplication.My

Public Class MainFormTests
    <Fact>
    Public Sub CheckingRealviewOpensTheViewerAndItPlotsTheInstrumentsReading()
        WithViewer(Sub(main, viewer)
                       Assert.True(viewer.Visible)
                       Dim volt As Series = viewer.ChartRealtime.Series(0)
                       ' Readings reach the chart through frmMain's timer and a later viewer
                       ' refresh, so the test pumps messages until the first voltage point holds
                       ' the CSV's 42.5. The current point then holds 7.25 from the same row.
                       Assert.True(PumpUntil(Function() volt.Points.Count > 0 AndAlso volt.Points(0).YValues(0) = 42.5))
                       Assert.Equal(7.25, viewer.ChartRealtime.Series(1).Points(0).YValues(0))
                   End Sub, "42.5,7.25")
    End Sub

    <Fact>
    Public Sub RunShowsTheRunsSecondsOnTheTimeLabelsAndIdleClearsThem()
        WithViewer(Sub(main, viewer)
                       main.btnRun.PerformClick()
                       Assert.Equal("停止", main.btnRun.Text)
                       ' This waits until the viewer has seen at least 2 seconds of the run. One
                       ' more Tick refreshes the labels, and the count may reach 3 in the
                       ' meantime, which is why a range is accepted.
                       Assert.True(PumpUntil(Function() CLng(Member(viewer, "lngmeasTime")) >= 2))
                       Tick(viewer)
                       Dim seconds As Long = CLng(Member(viewer, "lngmeasTime"))
                       Assert.InRange(seconds, 2L, 3L)
                       ' The three strip texts show the run time at 50-second steps back from it.
                       ' For example, at 2 seconds they read 2, -48 and -98.
                       Assert.Equal(CStr(seconds), Member(viewer, "StripLine1").Text)
                       Assert.Equal(CStr(seconds - 50), Member(viewer, "StripLine2").Text)
                       Assert.Equal(CStr(seconds - 100), Member(viewer, "StripLine3").Text)
                       main.btnRun.PerformClick()
                       Tick(viewer)
                       ' Once back in idle, the next refresh empties the time texts.
                       Assert.Equal("", Member(viewer, "StripLine1").Text)
                       Assert.Equal("", Member(viewer, "StripLine3").Text)
                   End Sub, "1,1")
    End Sub

    <Fact>
    Public Sub UncheckingClosesTheViewerAndClosingTheViewerUnchecksOnce()
        WithViewer(Sub(main, viewer)
                       main.chkRealview.Checked = False
                       Assert.True(viewer.IsDisposed)
                       main.chkRealview.Checked = True
                       Dim reopened As frmRealTimeViewer = MyProject.Forms.frmRealTimeViewer
                       Assert.True(reopened.Visible)
                       Dim closed As Integer = 0
                       ' Closing the viewer by itself must uncheck chkRealview. Counting
                       ' FormClosed shows that the unchecking does not close the viewer a second
                       ' time.
                       AddHandler reopened.FormClosed, Sub() closed += 1
                       reopened.Close()
                       Application.DoEvents()
                       Assert.False(main.chkRealview.Checked)
                       Assert.Equal(1, closed)
                   End Sub)
    End Sub
End Class
