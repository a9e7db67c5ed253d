''' <summary>
''' Checks how the viewer turns buffered readings into chart points, feeding readings through
''' SetMeasData and forcing refreshes with Tick, with voltage and current checked side by side. At
''' 500 seconds per division, each refresh adds one point at x 5000 and pushes the older ones one
''' step left, with the first reading repeated at the left end. At 1 second per division after 12
''' readings, the points lie 500 apart from 5000 down to 0, newest first, so x 0 holds reading 2 and
''' reading 1 is gone. The tooltip test places a reading given at 100 seconds at x 4950 and expects
''' its tooltip to show elapsed time 99 and voltage 5.
''' </summary>
Public Class SweepTests
    <Fact>
    Public Sub At500SecondsPerDivEachTickAddsOnePointAndTheLeftmostShowsTheOldest()
        WithViewer(Sub(main, viewer)
                       viewer.CmbsecDiv.SelectedItem = "500"
                       For v As Integer = 1 To 3
                           viewer.SetMeasData(v, v + 0.5, 0)
                           Tick(viewer)
                       Next
                       Assert.Equal("(5000,3) (4999,2) (4998,1) (4997,1)", Points(viewer.ChartRealtime.Series(0)))
                       Assert.Equal("(5000,3.5) (4999,2.5) (4998,1.5) (4997,1.5)", Points(viewer.ChartRealtime.Series(1)))
                   End Sub)
    End Sub

    <Fact>
    Public Sub At1SecondPerDivAFullAxisTakesTheOldestSampleOutForXZero()
        WithViewer(Sub(main, viewer)
                       viewer.CmbsecDiv.SelectedItem = "1"
                       For v As Integer = 1 To 12
                           viewer.SetMeasData(v, v + 0.5, 0)
                           Tick(viewer)
                       Next
                       Dim volt As New List(Of String), curr As New List(Of String)
                       For k As Integer = 0 To 10
                           volt.Add($"({5000 - 500 * k},{12 - k})")
                           curr.Add($"({5000 - 500 * k},{12 - k + 0.5})")
                       Next
                       Assert.Equal(String.Join(" ", volt), Points(viewer.ChartRealtime.Series(0)))
                       Assert.Equal(String.Join(" ", curr), Points(viewer.ChartRealtime.Series(1)))
                   End Sub)
    End Sub

    <Fact>
    Public Sub ToolTipOfADataPointShowsItsElapsedTimeSeriesAndValue()
        WithViewer(Sub(main, viewer)
                       viewer.SetMeasData(5, 6, 100)
                       Tick(viewer)
                       Dim volt As Series = viewer.ChartRealtime.Series(0)
                       Assert.Equal(4950.0, volt.Points(1).XValue)
                       Dim hit As New HitTestResult With {.ChartElementType = ChartElementType.DataPoint, .Series = volt, .PointIndex = 1}
                       Invoke(viewer, "ChartRealtime_GetToolTipText", viewer.ChartRealtime, New ToolTipEventArgs(hit))
                       Assert.Equal("経過時間:99,電圧:5", viewer.ToolTip1.GetToolTip(viewer.ChartRealtime))
                   End Sub)
    End Sub
End Class
