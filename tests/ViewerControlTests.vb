Imports WindowsApplication.My

Public Class ViewerControlTests
    <Fact>
    Public Sub RangeCommitsMoveTheAxisGridLabelsAndForCurrentTheStripLines()
        WithViewer(Sub(main, viewer)
                       Dim area As ChartArea = viewer.ChartRealtime.ChartAreas(0)
                       ' Committing 60 as the voltage maximum reformats the box to one decimal and
                       ' sets the Y axis top. It also quarters the span for the minor grid (60
                       ' minus 0, over 4, gives 15) and labels the top, middle and bottom 60, 30
                       ' and 0.
                       Enter(viewer, viewer.txtMaxVolt, "60")
                       Assert.Equal("60.0", viewer.txtMaxVolt.Text)
                       Assert.Equal(60.0, area.AxisY.Maximum)
                       Assert.Equal(15.0, area.AxisY.MinorGrid.Interval)
                       Assert.Equal({"60", "30", "0"}, {viewer.LblVoltMax.Text, viewer.LblVoltMiddle.Text, viewer.LblVoltMin.Text})
                       ' A current minimum of -20 under the 100 maximum gives a 120 span, so the
                       ' grid step is 30 and the middle label is 40. Every strip line on the
                       ' current axis moves its offset to the new minimum.
                       Enter(viewer, viewer.txtMinAmp, "-20")
                       Assert.Equal(-20.0, area.AxisY2.Minimum)
                       Assert.Equal(30.0, area.AxisY2.MinorGrid.Interval)
                       Assert.Equal({"100", "40", "-20"}, {viewer.LblCurrMax.Text, viewer.LblCurrMiddle.Text, viewer.LblCurrMin.Text})
                       Assert.All(area.AxisY2.StripLines, Sub(s) Assert.Equal(-20.0, s.IntervalOffset))
                   End Sub)
    End Sub

    <Fact>
    Public Sub RangeEntriesAreClampedOrRestored()
        WithViewer(Sub(main, viewer)
                       ' Out-of-range entries are clamped: 12000 amps becomes 9999 and -500 volts
                       ' becomes -100. The axis then takes the clamped value, not the typed one.
                       Enter(viewer, viewer.txtMaxAmp, "12000")
                       Assert.Equal("9999.0", viewer.txtMaxAmp.Text)
                       Assert.Equal(9999.0, viewer.ChartRealtime.ChartAreas(0).AxisY2.Maximum)
                       Enter(viewer, viewer.txtMinVolt, "-500")
                       Assert.Equal("-100.0", viewer.txtMinVolt.Text)
                       Assert.Equal(-100.0, viewer.ChartRealtime.ChartAreas(0).AxisY.Minimum)
                       ' Text that does not parse as a number, such as 1..5, abc or 1-2, puts the
                       ' box back to its last committed value.
                       Enter(viewer, viewer.txtMaxVolt, "1..5")
                       Assert.Equal("100.0", viewer.txtMaxVolt.Text)
                       Enter(viewer, viewer.txtMaxVolt, "abc")
                       Assert.Equal("100.0", viewer.txtMaxVolt.Text)
                       Enter(viewer, viewer.txtMaxAmp, "1-2")
                       Assert.Equal("9999.0", viewer.txtMaxAmp.Text)
                       ' A voltage minimum of 150, above the 100 maximum, is not taken, and the
                       ' box shows -100 again.
                       Enter(viewer, viewer.txtMinVolt, "150")
                       Assert.Equal("-100.0", viewer.txtMinVolt.Text)
                       ' Leaving the box without pressing Enter drops the typed 7. Both the box
                       ' and the axis keep 100.
                       viewer.txtMaxVolt.Text = "7"
                       Invoke(viewer, "txtMaxVolt_LostFocus")
                       Assert.Equal("100.0", viewer.txtMaxVolt.Text)
                       Assert.Equal(100.0, viewer.ChartRealtime.ChartAreas(0).AxisY.Maximum)
                   End Sub)
    End Sub

    <Fact>
    Public Sub ANewTimeScaleEmptiesTheBufferAndTheSameScaleKeepsThePlot()
        WithViewer(Sub(main, viewer)
                       ' Three refreshes at 500 s/div plot the 1 reading. Choosing 200 empties
                       ' what was plotted, so the next tick shows only the 7 reading, over three
                       ' points.
                       viewer.CmbsecDiv.SelectedItem = "500"
                       viewer.SetMeasData(1, 1, 0)
                       Tick(viewer, 3)
                       viewer.CmbsecDiv.SelectedItem = "200"
                       viewer.SetMeasData(7, 7, 0)
                       Tick(viewer)
                       Assert.Equal("(5000,7) (4999,7) (4998,7)", Points(viewer.ChartRealtime.Series(0)))
                       ' Choosing the scale that is already set keeps the plot, so the next tick
                       ' adds the 8 reading in front of the three 7 points.
                       viewer.CmbsecDiv.SelectedItem = "200"
                       viewer.SetMeasData(8, 8, 0)
                       Tick(viewer)
                       Assert.Equal("(5000,8) (4999,8) (4998,7) (4997,7) (4996,7)", Points(viewer.ChartRealtime.Series(0)))
                   End Sub)
    End Sub

    <Fact>
    Public Sub WaveformChoiceShowsTheSeriesKeepsTheWidthAndIsStoredForTheNextOpening()
        WithViewer(Sub(main, viewer)
                       Dim width As Integer = viewer.ChartRealtime.Width
                       ' Hiding the voltage series also hides its axis labels and widens the chart
                       ' by 37 pixels. The next two clicks bring the chart back to its first
                       ' width.
                       viewer.ToolStripMenuItem8.PerformClick()
                       Assert.False(viewer.ChartRealtime.Series(0).Enabled)
                       Assert.False(viewer.LblVoltMax.Visible)
                       Assert.Equal(width + 37, viewer.ChartRealtime.Width)
                       viewer.ToolStripMenuItem1.PerformClick()
                       viewer.ToolStripMenuItem9.PerformClick()
                       Assert.Equal(width, viewer.ChartRealtime.Width)
                       viewer.ToolStripMenuItem1.PerformClick()
                       ' After these clicks, only voltage is shown, and the choice is stored in
                       ' settings as RealShowWav 0.
                       Assert.Equal(CheckState.Indeterminate, viewer.ToolStripMenuItem1.CheckState)
                       Assert.Equal(CheckState.Unchecked, viewer.ToolStripMenuItem9.CheckState)
                       Assert.True(viewer.ChartRealtime.Series(0).Enabled)
                       Assert.False(viewer.ChartRealtime.Series(1).Enabled)
                       Assert.Equal(0, MySettings.Default.RealShowWav)
                       viewer.Close()
                       ' The reopened viewer must read the stored choice back: the same menu
                       ' state, current hidden, and the chart 37 pixels wider as when a series is
                       ' hidden.
                       main.chkRealview.Checked = True
                       Dim reopened As frmRealTimeViewer = MyProject.Forms.frmRealTimeViewer
                       Application.DoEvents()
                       Assert.Equal(CheckState.Indeterminate, reopened.ToolStripMenuItem1.CheckState)
                       Assert.False(reopened.ChartRealtime.Series(1).Enabled)
                       Assert.Equal(width + 37, reopened.ChartRealtime.Width)
                   End Sub)
    End Sub

    <Fact>
    Public Sub ColorSetAppliesTheStoredColours()
        WithViewer(Sub(main, viewer)
                       ' The colours are written to settings first, and Color_Set must copy them
                       ' out. The frame colour goes to the form and chart, the back colour to the
                       ' plot area, the grid colour to all three minor grids, and each series
                       ' colour to its line and labels.
                       MySettings.Default.RealFrmCol = Color.Navy
                       MySettings.Default.RealBackCol = Color.Black
                       MySettings.Default.RealGridCol = Color.Green
                       MySettings.Default.RealVoltCol = Color.Red
                       MySettings.Default.RealCurrCol = Color.Yellow
                       viewer.Color_Set()
                       Dim area As ChartArea = viewer.ChartRealtime.ChartAreas(0)
                       Assert.Equal({Color.Navy, Color.Navy}, {viewer.BackColor, viewer.ChartRealtime.BackColor})
                       Assert.Equal(Color.Black, area.BackColor)
                       Assert.Equal({Color.Green, Color.Green, Color.Green}, {area.AxisX.MinorGrid.LineColor, area.AxisY.MinorGrid.LineColor, area.AxisY2.MinorGrid.LineColor})
                       Assert.Equal({Color.Red, Color.Red}, {viewer.ChartRealtime.Series(0).Color, viewer.LblVoltMiddle.ForeColor})
                       Assert.Equal({Color.Yellow, Color.Yellow}, {viewer.ChartRealtime.Series(1).Color, viewer.LblCurrMin.ForeColor})
                   End Sub)
    End Sub

    <Fact>
    Public Sub ClosingSavesPlaceAndSizeStopsTheRefreshAndReopensThere()
        WithViewer(Sub(main, viewer)
                       viewer.Location = New Point(120, 80)
                       viewer.Size = New Size(700, 500)
                       ' Closing must end the refresh thread within 3 seconds and save the place
                       ' and size. Reload reads the settings back from storage, so the check sees
                       ' what was persisted.
                       Dim refresh As Threading.Thread = Member(viewer, "thRefreshRTViewer")
                       Assert.True(refresh.IsAlive)
                       viewer.Close()
                       Assert.True(refresh.Join(3000))
                       MySettings.Default.Reload()
                       Assert.Equal(New Point(120, 80), MySettings.Default.frmRealLocation)
                       Assert.Equal(New Size(700, 500), MySettings.Default.frmRealSize)
                       ' A fresh default instance must open at the saved place and size.
                       main.chkRealview.Checked = True
                       Dim reopened As frmRealTimeViewer = MyProject.Forms.frmRealTimeViewer
                       Assert.Equal(New Point(120, 80), reopened.Location)
                       Assert.Equal(New Size(700, 500), reopened.Size)
                   End Sub)
    End Sub
End Class
