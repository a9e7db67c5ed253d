' Shows the latest voltage and current readings as two line series on a chart whose X range
' 0..5000 is a fixed window of ten 500-unit divisions. Other code pushes readings in with
' SetMeasData. A background thread wakes about once a second and posts ChartRealtime_Access to the
' UI thread, which sets the time strip-line texts, appends copies of the latest reading to
' RingBuffer through Arrow_DataSet and then rebuilds both series from that buffer in Draw_Graph.
' The fill counters intProtcnt, intProtReal and intProtInt are shared by those steps and by the
' seconds-per-division combo, which restarts the window when it changes. Text boxes, menus and
' color dialogs change the scales, the visible series and the colors, and several of those choices
' are stored in My.Settings.
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Threading
Imports System.Runtime.InteropServices


Partial Public Class frmRealTimeViewer
    ''' <summary>
    ''' Number of X units across the chart: the X axis runs 0..MAX_PROT and is split into ten
    ''' 500-unit minor-grid divisions.
    ''' </summary>
    Private Const MAX_PROT As Integer = 5000 'プロット数　5秒間　1msに1個
    ''' <summary>
    ''' X position of the oldest plotted point. It starts at MAX_PROT (empty window), drops by
    ''' intProtReal on each refresh tick and stops at 0 once the window is full.
    ''' </summary>
    Private intProtcnt As Integer = MAX_PROT

    ''' <summary>
    ''' Series(0) on the primary Y axis; seriesCurr below becomes Series(1) and is moved to the
    ''' secondary axis in Load.
    ''' </summary>
    Private seriesVolt As Series = New Series("電圧")
    Private seriesCurr As Series = New Series("電流")


    ''' <summary>
    ''' Latest reading stored by SetMeasData. The UI tick reads it once a second, so readings that
    ''' arrive between ticks are replaced without being plotted.
    ''' </summary>
    Private dblmeasVolt As Double = 0  '計測電圧値
    Private dblmeasCurr As Double = 0 '計測電流値
    Private lngmeasTime As Long = 0   '計測時間

    ''' <summary>
    ''' Seconds per division chosen in CmbsecDiv. Div_Change selects "10", matching this initial
    ''' value, so the first selection does not reset the window.
    ''' </summary>
    Private intTimInterval As Integer = 10

    ''' <summary>
    ''' Axis limits applied by Change_VoltScl and Change_AmpScl. The text-box handlers keep max at
    ''' or below 9999, min at or above -100 and min below max.
    ''' </summary>
    Private dblMaxVolt As Double = 100
    Private dblMinVolt As Double = 0

    Private dblMaxCurr As Double = 100
    Private dblMinCurr As Double = 0

    Private strFormat As String = "0.0"

    Private sizeX As Integer = 780
    Private sizeY As Integer = 408

    Private dblLblPosiY As Double = 1
    Private dblLblPosiX As Double = 1


    Private ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
    Private StripLine1 As System.Windows.Forms.DataVisualization.Charting.StripLine = New System.Windows.Forms.DataVisualization.Charting.StripLine
    Private StripLine2 As System.Windows.Forms.DataVisualization.Charting.StripLine = New System.Windows.Forms.DataVisualization.Charting.StripLine
    Private StripLine3 As System.Windows.Forms.DataVisualization.Charting.StripLine = New System.Windows.Forms.DataVisualization.Charting.StripLine

    Private mtx As New Mutex
    Private RingBuffer As New MyRingBuffer

    ''' <summary>
    ''' Values plotted at X=0 once the window has filled, set by Arrow_DataSet.
    ''' </summary>
    Private dblVoltZeroProt As Double
    Private dblCurrZeroProt As Double
    ''' <summary>
    ''' Last sample read from RingBuffer in Draw_Graph; after the inner skip loop it holds the
    ''' newest of the skipped samples.
    ''' </summary>
    Private dblGetVolt As Double
    Private dblGetCurr As Double

    ''' <summary>
    ''' Spacing in X units between plotted points, picked from intTimInterval in
    ''' CmbsecDiv_SelectedIndexChanged.
    ''' </summary>
    Private intProtInt As Integer = 50
    ''' <summary>
    ''' X units added per one-second tick. This initial 100/10 = 10 is replaced by 500/10 = 50 as
    ''' soon as Div_Change selects the combo item.
    ''' </summary>
    Private intProtReal As Integer = 100 / intTimInterval
    Private intIndLine As Integer

    Private Const WM_SETREDRAW As Integer = &HB

    Private Property DrawMode As DrawMode = DrawMode.OwnerDrawFixed

    ''' <summary>
    ''' Measures each refresh period so the background loop can sleep only for the rest of the
    ''' current second.
    ''' </summary>
    Private swRefreshTimer As Stopwatch = Stopwatch.StartNew()
    ''' <summary>
    ''' Placeholder thread object; frmRealView_Shown replaces it with a new thread before starting
    ''' it.
    ''' </summary>
    Private thRefreshRTViewer As New Threading.Thread(AddressOf RefreshRTViewer)

    Public Declare Function SendMessage Lib "user32.dll" _
    (ByVal hWnd As HandleRef, ByVal msg As Integer, _
    ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr

    ''' <summary>
    ''' Sends WM_SETREDRAW with wParam 0 so the control stops repainting. Each call must be paired
    ''' with EndControlUpdate, or the control stays frozen.
    ''' </summary>
    Public Shared Sub BeginControlUpdate(ByVal control As Control)
        Dim handleRef As New System.Runtime.InteropServices.HandleRef(control, control.Handle)
        SendMessage(handleRef, WM_SETREDRAW, IntPtr.Zero, IntPtr.Zero)
    End Sub 'BeginControlUpdate

    ''' <summary>
    ''' Turns redraw back on with wParam 1. Invalidate is needed because the changes made while
    ''' redraw was off are not painted until the next repaint.
    ''' </summary>
    Public Shared Sub EndControlUpdate(ByVal control As Control)
        Dim handleRef As New System.Runtime.InteropServices.HandleRef(control, control.Handle)
        SendMessage(handleRef, WM_SETREDRAW, New IntPtr(1), IntPtr.Zero)
        control.Invalidate()
    End Sub 'EndControlUpdate

    ''' <summary>
    ''' Counts occurrences of c by how much the string shrinks when they are removed; for example
    ''' "1.2.3" with "." gives 5 - 3 = 2.
    ''' </summary>
    Public Shared Function CountChar(ByVal s As String, ByVal c As Char) As Integer
        Return s.Length - s.Replace(c, "").Length
    End Function


    ''' <summary>
    ''' Builds the chart area, axes, series, labels and strip lines in code, then applies colors and
    ''' scales. Color_Set and Div_Change must run after the chart area and series are added, because
    ''' they index ChartAreas(0) and Series(0)/Series(1).
    ''' </summary>
    Private Sub frmRealtimeViewer_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Me.DrawMode = Windows.Forms.DrawMode.OwnerDrawFixed

        ''デフォルトの設定
        Me.Size = My.Settings.frmRealSize
        ' Restores the bounds that frmRealtimeViewer_closed saved when the form was last closed
        ' while not minimized.
        Me.Location = My.Settings.frmRealLocation


        '' X軸　0～5000(ms)　↑5s

        ChartArea1.AxisX.IsLabelAutoFit = False
        ' X labels stay hidden; times are shown through the strip-line texts set in
        ' ChartRealtime_Access.
        ChartArea1.AxisX.LabelStyle.Enabled = False
        'トリガーのためラベル設定は省略

        ChartArea1.AxisX.LabelStyle.Interval = 2500
        ChartArea1.AxisX.LabelStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))

        ' Minor grids draw the division lines; the major grids below are set to the full span so
        ' they only mark the axis edges.
        ChartArea1.AxisX.MinorGrid.Enabled = True
        ChartArea1.AxisY.MinorGrid.Enabled = True
        ChartArea1.AxisY2.MinorGrid.Enabled = True

        ChartArea1.AxisX.MinorGrid.Interval = 500
        ChartArea1.AxisX.MinorGrid.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot

        'X軸の目盛り幅
        ChartArea1.AxisX.MajorTickMark.Size = 0
        ' 0..MAX_PROT matches the X positions used by Draw_Graph, where MAX_PROT is the newest
        ' point at the right edge.
        ChartArea1.AxisX.Maximum = MAX_PROT
        ChartArea1.AxisX.Minimum = 0

        ChartArea1.AxisX.ScrollBar.Enabled = False
        ChartArea1.AxisX.ScrollBar.IsPositionedInside = False
        ChartArea1.AxisX2.MinorGrid.LineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Dot

        '' Y軸　電圧及び電流
        ChartArea1.AxisY.IsLabelAutoFit = False
        ChartArea1.AxisY.LabelStyle.Enabled = False
        ChartArea1.AxisY.LabelStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ' Placeholder values; Change_VoltScl overwrites the Y range and grid interval from
        ' dblMaxVolt/dblMinVolt during Div_Change.
        ChartArea1.AxisY.MinorGrid.Interval = 12.5
        ChartArea1.AxisY.MinorGrid.IntervalOffset = 0
        ChartArea1.AxisY.MinorGrid.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot

        ChartArea1.AxisY.MajorTickMark.Enabled = False

        ChartArea1.AxisY.Maximum = 100
        ChartArea1.AxisY.Minimum = 0

        ChartArea1.AxisX.MajorGrid.Interval = MAX_PROT
        ChartArea1.AxisY.MajorGrid.Interval = 100
        ChartArea1.AxisY2.MajorGrid.Interval = 100
        ChartArea1.AxisY.MinorTickMark.TickMarkStyle = TickMarkStyle.None

        ChartArea1.AxisY2.IsLabelAutoFit = False
        ChartArea1.AxisY2.LabelStyle.Enabled = False

        ChartArea1.AxisY2.MinorGrid.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot
        ChartArea1.AxisY2.MajorTickMark.Enabled = False

        '電流を0～80で中間を40とする
        ChartArea1.AxisY2.Maximum = 80

        'タイトルの設定
        ChartArea1.AxisY2.TitleForeColor = Color.FromArgb(255, 128, 0)

        ChartArea1.BorderDashStyle = DataVisualization.Charting.ChartDashStyle.Solid

        ChartArea1.CursorY.AxisType = AxisType.Secondary
        ' Manual inner-plot position so the plot fills the chart area and lines up with the scale
        ' labels drawn in Panel2 beside it.
        ChartArea1.InnerPlotPosition.Auto = False
        ChartArea1.InnerPlotPosition.Height = 95
        ChartArea1.InnerPlotPosition.Width = 100
        ChartArea1.InnerPlotPosition.X = 0
        ChartArea1.InnerPlotPosition.Y = 0

        ChartArea1.Position.Height = 93
        ChartArea1.Position.Width = 94
        ChartArea1.Position.X = 3
        ChartArea1.Position.Y = 5

        ChartArea1.Name = "ChartArea1"


        ' ChartArea1 must be in the chart before the series are added, because they fall back to
        ' the first chart area.
        Me.ChartRealtime.ChartAreas.Add(ChartArea1)

        ''SeriesをChartに設定する
        Me.ChartRealtime.Series.Clear()
        Me.ChartRealtime.Series.Add(seriesVolt)

        Me.ChartRealtime.Series.Add(seriesCurr)

        ' Current is plotted against AxisY2, so Change_AmpScl sets its range independently of the
        ' voltage axis.
        Me.ChartRealtime.Series(1).YAxisType = DataVisualization.Charting.AxisType.Secondary

        seriesVolt.BorderWidth = 1
        seriesVolt.ChartType = DataVisualization.Charting.SeriesChartType.Line
        seriesCurr.BorderWidth = 1
        seriesCurr.ChartType = DataVisualization.Charting.SeriesChartType.Line

        ''ラベルの設定
        Me.LblCurrMax.BackColor = Color.Transparent
        ' Reparenting to Panel2 lets the transparent labels show the panel color behind them
        ' instead of the form's.
        Me.LblCurrMax.Parent = Me.Panel2
        Me.LblCurrMiddle.BackColor = Color.Transparent
        Me.LblCurrMiddle.Parent = Me.Panel2
        Me.LblCurrMin.BackColor = Color.Transparent
        Me.LblCurrMin.Parent = Me.Panel2
        Me.LblVoltMax.BackColor = Color.Transparent
        Me.LblVoltMax.Parent = Me.Panel2
        Me.LblVoltMiddle.BackColor = Color.Transparent
        Me.LblVoltMiddle.Parent = Me.Panel2
        Me.LblVoltMin.BackColor = Color.Transparent
        Me.LblVoltMin.Parent = Me.Panel2
        Me.LblVolt.BackColor = Color.Transparent
        Me.LblVolt.Parent = Me.Panel2
        Me.LblCurr.BackColor = Color.Transparent
        Me.LblCurr.Parent = Me.Panel2

        ''コントロールの背景
        Me.Panel1.BackColor = Color.WhiteSmoke
        Me.Panel2.BackColor = Color.Transparent


        StripLine1.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ' A very thin strip acts as a line carrying text. Change_AmpScl sets each strip's position
        ' through IntervalOffset.
        StripLine1.StripWidth = 0.001
        StripLine1.StripWidthType = System.Windows.Forms.DataVisualization.Charting.DateTimeIntervalType.Seconds
        StripLine1.Text = ""

        StripLine1.StripWidthType = DateTimeIntervalType.Number

        StripLine2.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        StripLine2.StripWidth = 0.001
        StripLine2.StripWidthType = System.Windows.Forms.DataVisualization.Charting.DateTimeIntervalType.Seconds
        StripLine2.Text = ""
        ' Center and Near place StripLine2 and StripLine3 text in the middle and at the left,
        ' while StripLine1 keeps the default alignment. Together they label the three time marks
        ' written in ChartRealtime_Access.
        StripLine2.TextAlignment = System.Drawing.StringAlignment.Center
        StripLine2.StripWidthType = DateTimeIntervalType.Number

        StripLine3.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        StripLine3.StripWidth = 0.001
        StripLine3.StripWidthType = System.Windows.Forms.DataVisualization.Charting.DateTimeIntervalType.Seconds
        StripLine3.Text = ""
        StripLine3.TextAlignment = System.Drawing.StringAlignment.Near
        StripLine3.StripWidthType = DateTimeIntervalType.Number

        ChartArea1.AxisY.StripLines.Add(StripLine1)
        ChartArea1.AxisY.StripLines.Add(StripLine2)
        ChartArea1.AxisY.StripLines.Add(StripLine3)

        ChartArea1.AxisY2.StripLines.Add(StripLine1)
        ChartArea1.AxisY2.StripLines.Add(StripLine2)
        ChartArea1.AxisY2.StripLines.Add(StripLine3)

        ''色設定
        Color_Set()

        ''目盛り設定
        Div_Change()

        Me.ChartRealtime.Legends("Legend1").DockedToChartArea = "ChartArea1"
        Me.ChartRealtime.Legends("Legend1").IsDockedInsideChartArea = False

        Me.ChartRealtime.Legends("Legend1").Alignment = System.Drawing.StringAlignment.Far
        Me.ChartRealtime.Legends("Legend1").Docking = DataVisualization.Charting.Docking.Top
        Me.ChartRealtime.Legends("Legend1").BackColor = Color.Transparent


    End Sub


    ''' <summary>
    ''' Restores the saved waveform choice (0 voltage, 1 current, 2 both), then starts the refresh
    ''' thread. The thread starts only after the form is shown, so BeginInvoke has a window handle
    ''' to post to.
    ''' </summary>
    Private Sub frmRealView_Shown(sender As Object, e As System.EventArgs) Handles MyBase.Shown
        Select Case CInt(My.Settings("RealShowWav"))
            Case 0
                Show_VoltWav()
            Case 1
                Show_CurrWav()
            Case 2
                Show_Volt_CurrWav()
        End Select
        thRefreshRTViewer = New Threading.Thread(AddressOf RefreshRTViewer)
        thRefreshRTViewer.Name = "thRefreshRTViewer"
        ' Lower priority keeps the timing thread from competing with the thread that delivers
        ' measurements.
        thRefreshRTViewer.Priority = Threading.ThreadPriority.BelowNormal
        thRefreshRTViewer.Start()

    End Sub

    '=====================================================================================================
    ' リアルタイムビューア閉じる
    '
    '=====================================================================================================
    Private Sub frmRealtimeViewer_closed() Handles Me.FormClosed
        '' リアルチェックボックスを外す
        frmMain.chkRealview.CheckState = CheckState.Unchecked
        ' Keeps the main form's toggle in step when this viewer is closed by its own close box.
        frmMain.chkRealview.Checked = False
        '' 閉じる前の位置とサイズを記録する
        If WindowState = FormWindowState.Minimized Then
            ' Leaves the saved bounds untouched, because a minimized window's Location and Size
            ' are not useful to restore.
            Exit Sub
        End If
        My.Settings("frmRealLocation") = Location
        My.Settings("frmRealSize") = Size
        My.Settings.Save()
        thRefreshRTViewer.Abort()
    End Sub

    ''' <summary>
    ''' Runs on the background thread. It never touches controls directly and only posts
    ''' ChartRealtime_Access to the UI thread. The loop ends when an exception reaches the Try.
    ''' </summary>
    Private Sub RefreshRTViewer()
        Try
            Dim delChartRealtime As New ChartRealtimeDelegate(AddressOf ChartRealtime_Access)
            swRefreshTimer.Reset()
            swRefreshTimer.Start()
            Do While (True)
                ' Time since the last restart. Sleeping 1000 minus that keeps ticks about one
                ' second apart; if the period already overran (above 999), it sleeps a full
                ' second.
                Dim timeSpan As Integer = swRefreshTimer.ElapsedMilliseconds
                If timeSpan <= 999 Then
                    Thread.Sleep(1000 - timeSpan)
                Else
                    Thread.Sleep(1000)
                End If
                swRefreshTimer.Reset()
                swRefreshTimer.Start()
                ' BeginInvoke returns at once, so the stopwatch restarted above measures from the
                ' post, not from when the chart finishes drawing.
                Me.BeginInvoke(delChartRealtime)
            Loop
        Catch exp As Exception
        End Try
    End Sub

    ''' <summary>
    ''' One refresh tick on the UI thread. Order matters: Arrow_DataSet advances intProtcnt and
    ''' fills the buffer before Draw_Graph reads them.
    ''' </summary>
    Private Sub ChartRealtime_Access()
        Try
            ' Time labels appear only while measurement logging or a program run is active;
            ' otherwise the strips are blank.
            If frmMain.mfLogData.blnMeasFileEna OrElse frmMain.intAppStat = frmMain.AppStateNum.APP_PROGRAM_RUN Then
                ' The strips label now, five divisions back and ten divisions back. For example,
                ' at 10 s/div with lngmeasTime 300, they read 300, 250 and 200.
                StripLine1.Text = lngmeasTime
                StripLine2.Text = lngmeasTime - intTimInterval * 5
                StripLine3.Text = lngmeasTime - intTimInterval * 10
            Else
                StripLine1.Text = ""
                StripLine2.Text = ""
                StripLine3.Text = ""
            End If
            Arrow_DataSet()
            Draw_Graph()
        Catch exp As Exception
        End Try
    End Sub

    Private Delegate Sub ChartRealtimeDelegate()

    ''' <summary>
    ''' Applies all stored colors. The labels take the series colors so each scale matches its
    ''' trace.
    ''' </summary>
    Public Sub Color_Set()

        Me.BackColor = My.Settings("RealFrmCol")
        Me.ChartRealtime.BackColor = My.Settings("RealFrmCol")

        Me.ChartRealtime.Series(0).Color = My.Settings("RealVoltCol")
        Me.ChartRealtime.Series(1).Color = My.Settings("RealCurrCol")


        Me.ChartArea1.BackColor = My.Settings("RealBackCol")

        Me.ChartRealtime.ChartAreas(0).AxisX.MinorGrid.LineColor = My.Settings("RealGridCol")
        Me.ChartRealtime.ChartAreas(0).AxisY.MinorGrid.LineColor = My.Settings("RealGridCol")
        Me.ChartRealtime.ChartAreas(0).AxisY2.MinorGrid.LineColor = My.Settings("RealGridCol")

        Me.LblVolt.ForeColor = My.Settings("RealVoltCol")
        Me.LblVoltMax.ForeColor = My.Settings("RealVoltCol")
        Me.LblVoltMiddle.ForeColor = My.Settings("RealVoltCol")
        Me.LblVoltMin.ForeColor = My.Settings("RealVoltCol")

        Me.LblCurr.ForeColor = My.Settings("RealCurrCol")
        Me.LblCurrMax.ForeColor = My.Settings("RealCurrCol")
        Me.LblCurrMiddle.ForeColor = My.Settings("RealCurrCol")
        Me.LblCurrMin.ForeColor = My.Settings("RealCurrCol")

    End Sub

    ''' <summary>
    ''' Fills the seconds-per-division list and selects "10". That raises
    ''' CmbsecDiv_SelectedIndexChanged, which sets intProtReal and intProtInt. It then applies both
    ''' Y scales and shows the limits in the text boxes.
    ''' </summary>
    Private Sub Div_Change()

        Dim arrItems(8) As String

        arrItems(0) = "1"
        arrItems(1) = "2"
        arrItems(2) = "5"
        arrItems(3) = "10"
        arrItems(4) = "20"
        arrItems(5) = "50"
        arrItems(6) = "100"
        arrItems(7) = "200"
        arrItems(8) = "500"
        Me.CmbsecDiv.Items.AddRange(arrItems)
        Me.CmbsecDiv.SelectedIndex = 3

        Call Change_VoltScl()
        Call Change_AmpScl()
        Me.txtMaxVolt.Text = Format(dblMaxVolt, strFormat)
        Me.txtMinVolt.Text = Format(dblMinVolt, strFormat)
        Me.txtMaxAmp.Text = Format(dblMaxCurr, strFormat)
        Me.txtMinAmp.Text = Format(dblMinCurr, strFormat)

    End Sub

    ''' <summary>
    ''' Accepts only digits, backspace and "." as typed input; Enter commits the text as the voltage
    ''' axis maximum.
    ''' </summary>
    Private Sub txtMaxVolt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtMaxVolt.KeyPress

        ' Enter arrives as character 13, which equals Keys.Return, so this compares the character
        ' code with the key code.
        Dim keychar As Short = Asc(e.KeyChar)
        If (e.KeyChar < "0"c Or e.KeyChar > "9"c) And e.KeyChar <> vbBack And e.KeyChar <> "." Then
            e.Handled = True
        End If

        If keychar = Keys.Return Then
            Dim cnt As Integer = CountChar(Me.txtMaxVolt.Text, ".")

            ' AndAlso order matters: CDbl is reached only after the empty, "." and IsNumeric checks
            ' (pasted text bypasses the key filter). The text
            ' is accepted only with at most one dot and a value above the current minimum;
            ' anything else restores the last committed value.
            If cnt <= 1 AndAlso Me.txtMaxVolt.Text <> "" AndAlso Me.txtMaxVolt.Text <> "." AndAlso IsNumeric(Me.txtMaxVolt.Text) AndAlso CDbl(Me.txtMaxVolt.Text) > dblMinVolt Then
                ' Values above 9999 are clamped, so entering 12000 commits 9999.0.
                If 9999 >= CDbl(Me.txtMaxVolt.Text) Then
                    dblMaxVolt = CDbl(Me.txtMaxVolt.Text)
                    Me.txtMaxVolt.Text = Format(dblMaxVolt, strFormat)
                Else
                    dblMaxVolt = 9999
                    Me.txtMaxVolt.Text = Format(dblMaxVolt, strFormat)
                End If
                Call Change_VoltScl()
            Else
                ' Rejected input shows the last committed value again.
                Me.txtMaxVolt.Text = Format(dblMaxVolt, strFormat)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Leaving the box without Enter discards the edit and shows the committed value.
    ''' </summary>
    Private Sub txtMaxVolt_LostFocus() Handles txtMaxVolt.LostFocus
        Me.txtMaxVolt.Text = Format(dblMaxVolt, strFormat)
    End Sub

    ''' <summary>
    ''' Same as the maximum handler, but "-" is also allowed and the value must stay below
    ''' dblMaxVolt.
    ''' </summary>
    Private Sub txtMinVolt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtMinVolt.KeyPress
        Dim keychar As Short = Asc(e.KeyChar)
        If (e.KeyChar < "0"c Or e.KeyChar > "9"c) And e.KeyChar <> vbBack And e.KeyChar <> "." And e.KeyChar <> "-" Then
            e.Handled = True
        End If

        If keychar = Keys.Return Then
            Dim cnt As Integer = CountChar(Me.txtMinVolt.Text, ".")

            If cnt <= 1 AndAlso Me.txtMinVolt.Text <> "" AndAlso Me.txtMinVolt.Text <> "." AndAlso IsNumeric(Me.txtMinVolt.Text) AndAlso CDbl(Me.txtMinVolt.Text) < dblMaxVolt Then
                ' Values below -100 are clamped, so -150 commits -100.0.
                If -100 <= CDbl(Me.txtMinVolt.Text) Then
                    dblMinVolt = CDbl(Me.txtMinVolt.Text)
                    Me.txtMinVolt.Text = Format(dblMinVolt, strFormat)
                Else
                    dblMinVolt = -100
                    Me.txtMinVolt.Text = Format(dblMinVolt, strFormat)
                End If
                Call Change_VoltScl()
            Else
                Me.txtMinVolt.Text = Format(dblMinVolt, strFormat)
            End If
        End If
    End Sub

    Private Sub txtMinVolt_LostFocus() Handles txtMinVolt.LostFocus
        Me.txtMinVolt.Text = Format(dblMinVolt, strFormat)
    End Sub

    ''' <summary>
    ''' Current-axis maximum. It has the same filtering, 9999 clamp and above-minimum rule as the
    ''' voltage maximum, and commits through Change_AmpScl.
    ''' </summary>
    Private Sub txtMaxAmp_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtMaxAmp.KeyPress
        Dim keychar As Short = Asc(e.KeyChar)
        If (e.KeyChar < "0"c Or e.KeyChar > "9"c) And e.KeyChar <> vbBack And e.KeyChar <> "." Then
            e.Handled = True
        End If

        If keychar = Keys.Return Then
            Dim cnt As Integer = CountChar(Me.txtMaxAmp.Text, ".")
            If cnt <= 1 AndAlso Me.txtMaxAmp.Text <> "" AndAlso Me.txtMaxAmp.Text <> "." AndAlso IsNumeric(Me.txtMaxAmp.Text) AndAlso CDbl(Me.txtMaxAmp.Text) > dblMinCurr Then
                If 9999 >= CDbl(Me.txtMaxAmp.Text) Then
                    dblMaxCurr = CDbl(Me.txtMaxAmp.Text)
                    Me.txtMaxAmp.Text = Format(dblMaxCurr, strFormat)
                Else
                    dblMaxCurr = 9999
                    Me.txtMaxAmp.Text = Format(dblMaxCurr, strFormat)
                End If
                Call Change_AmpScl()
            Else
                Me.txtMaxAmp.Text = Format(dblMaxCurr, strFormat)
            End If
        End If
    End Sub

    Private Sub txtMaxAmp_LostFocus() Handles txtMaxAmp.LostFocus
        Me.txtMaxAmp.Text = Format(dblMaxCurr, strFormat)
    End Sub

    ''' <summary>
    ''' Current-axis minimum. It accepts "-", clamps at -100 and must stay below dblMaxCurr.
    ''' </summary>
    Private Sub txtMinAmp_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtMinAmp.KeyPress

        Dim keychar As Short = Asc(e.KeyChar)
        If (e.KeyChar < "0"c Or e.KeyChar > "9"c) And e.KeyChar <> vbBack And e.KeyChar <> "." And e.KeyChar <> "-" Then
            e.Handled = True
        End If

        If keychar = Keys.Return Then

            Dim cnt As Integer = CountChar(Me.txtMinAmp.Text, ".")
            If cnt <= 1 AndAlso Me.txtMinAmp.Text <> "" AndAlso Me.txtMinAmp.Text <> "." AndAlso IsNumeric(Me.txtMinAmp.Text) AndAlso CDbl(Me.txtMinAmp.Text) < dblMaxCurr Then
                If -100 <= CDbl(Me.txtMinAmp.Text) Then
                    dblMinCurr = CDbl(Me.txtMinAmp.Text)
                    Me.txtMinAmp.Text = Format(dblMinCurr, strFormat)
                Else
                    dblMinCurr = -100
                    Me.txtMinAmp.Text = Format(dblMinCurr, strFormat)
                End If

                Call Change_AmpScl()
            Else
                Me.txtMinAmp.Text = Format(dblMinCurr, strFormat)
            End If
        End If
    End Sub

    Private Sub txtMinAmp_LostFocus() Handles txtMinAmp.LostFocus
        Me.txtMinAmp.Text = Format(dblMinCurr, strFormat)
    End Sub

    ''' <summary>
    ''' Sets the voltage axis range and its labels. With max 100 and min 0, minor grid lines fall
    ''' every 25 and the middle label reads 50. The span must be non-zero, which the max/min checks
    ''' in the key handlers enforce.
    ''' </summary>
    Private Sub Change_VoltScl()

        With Me.ChartRealtime.ChartAreas(0).AxisY
            .Maximum = dblMaxVolt
            Me.LblVoltMax.Text = dblMaxVolt.ToString
            .Minimum = dblMinVolt
            Me.LblVoltMin.Text = dblMinVolt.ToString
            .MinorGrid.Interval = (dblMaxVolt - dblMinVolt) / 4
            .Interval = (dblMaxVolt - dblMinVolt) / 2
            Me.LblVoltMiddle.Text = ((dblMaxVolt - dblMinVolt) / 2 + dblMinVolt).ToString

        End With

        ' A major interval equal to the whole span leaves major grid lines only at the top and
        ' bottom edges.
        Me.ChartArea1.AxisY.MajorGrid.Interval = dblMaxVolt - dblMinVolt
    End Sub

    ''' <summary>
    ''' Current-axis counterpart of Change_VoltScl, for AxisY2 and the current labels.
    ''' </summary>
    Private Sub Change_AmpScl()
        With Me.ChartRealtime.ChartAreas(0).AxisY2

            .Maximum = dblMaxCurr
            Me.LblCurrMax.Text = dblMaxCurr.ToString
            .Minimum = dblMinCurr
            Me.LblCurrMin.Text = dblMinCurr.ToString
            .MinorGrid.Interval = (dblMaxCurr - dblMinCurr) / 4
            .Interval = (dblMaxCurr - dblMinCurr) / 2
            Me.LblCurrMiddle.Text = ((dblMaxCurr - dblMinCurr) / 2 + dblMinCurr).ToString

        End With
        Me.ChartArea1.AxisY2.MajorGrid.Interval = dblMaxCurr - dblMinCurr
        ' Puts the time strip lines at the bottom of the current axis, so their text sits along
        ' the lower edge of the plot.
        StripLine1.IntervalOffset = dblMinCurr
        StripLine2.IntervalOffset = dblMinCurr
        StripLine3.IntervalOffset = dblMinCurr
    End Sub

    ''' <summary>
    ''' Rebuilds both series from scratch on every tick, with layout, point updates and control
    ''' redraw all suspended, so the clear-and-refill appears as a single repaint.
    ''' </summary>
    Private Sub Draw_Graph()
        Try
            frmMain.SuspendLayout()
            Me.SuspendLayout()
            Panel1.SuspendLayout()
            Panel2.SuspendLayout()
            ChartRealtime.SuspendLayout()
            seriesCurr.Points.SuspendUpdates()
            seriesVolt.Points.SuspendUpdates()
            BeginControlUpdate(ChartRealtime)
            seriesVolt.Points.Clear()
            seriesCurr.Points.Clear()
            ' Walks from the newest X (MAX_PROT) down to the oldest filled position, one point per
            ' intProtInt units. At 10 s/div, intProtInt and intProtReal are both 50, so intProtcnt
            ' always lies on this grid and the last iteration hits it exactly.
            For cnt As Integer = MAX_PROT To intProtcnt Step -intProtInt
                ' The oldest point is handled separately. When the window is full it is the stored
                ' zero-position value; otherwise RingBuffer is shifted and one sample is read for
                ' it.
                If cnt = intProtcnt Then
                    If cnt = 0 Then
                        seriesVolt.Points.AddXY(0, dblVoltZeroProt)
                        seriesCurr.Points.AddXY(0, dblCurrZeroProt)
                    Else
                        RingBuffer.ShiftData()
                        dblGetVolt = RingBuffer.GetVoltData(False)
                        dblGetCurr = RingBuffer.GetCurrData(False)
                        seriesVolt.Points.AddXY(cnt, dblGetVolt)
                        seriesCurr.Points.AddXY(cnt, dblGetCurr)
                    End If
                Else
                    ' Reads intProtInt samples and plots only the last one, so each plotted point
                    ' stands for one spacing step of buffered data.
                    For cnt2 As Integer = 1 To intProtInt
                        dblGetVolt = RingBuffer.GetVoltData(False) '' 取り出し必要なし
                        dblGetCurr = RingBuffer.GetCurrData(False)
                    Next
                    seriesVolt.Points.AddXY(cnt, dblGetVolt)
                    seriesCurr.Points.AddXY(cnt, dblGetCurr)
                End If
            Next

            seriesCurr.Points.ResumeUpdates()
            seriesVolt.Points.ResumeUpdates()

            EndControlUpdate(ChartRealtime)

            Panel1.ResumeLayout()
            Panel2.ResumeLayout()
            ChartRealtime.ResumeLayout()
            Me.ResumeLayout()
            frmMain.ResumeLayout()

        Catch e As Exception

        End Try


    End Sub


    ''' <summary>
    ''' Advances the window by one tick. It records the value for X=0 at the two ends of the fill,
    ''' pushes intProtReal copies of the current reading into RingBuffer and moves intProtcnt toward
    ''' 0.
    ''' </summary>
    Private Sub Arrow_DataSet()
        Try

            '' Chartデータをたしているcntが0の時点での値を表示する
            '' などをおこなうと、初回の0のデータがないため同じ意味にならない・・・

            If intProtcnt = MAX_PROT Then

                dblVoltZeroProt = dblmeasVolt
                dblCurrZeroProt = dblmeasCurr
            End If

            ' Once the window is full, the value for X=0 is read from RingBuffer with the flag set
            ' to True.
            If intProtcnt = 0 Then
                dblVoltZeroProt = RingBuffer.GetVoltData(True)
                dblCurrZeroProt = RingBuffer.GetCurrData(True)
            End If

            For cnt As Integer = 1 To intProtReal
                '矢印の基点とするデータセット
                RingBuffer.SetData(dblmeasVolt, dblmeasCurr)
            Next

            ' At 10 s/div this goes 5000, 4950, 4900 and so on. After 100 ticks (100 s = ten 10 s
            ' divisions) it reaches 0, and the floor keeps it there.
            intProtcnt = intProtcnt - intProtReal
            If intProtcnt < 0 Then
                intProtcnt = 0
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Changing seconds per division restarts the fill and empties RingBuffer, because buffered
    ''' points were spaced for the old rate.
    ''' </summary>
    Private Sub CmbsecDiv_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbsecDiv.SelectedIndexChanged

        Dim strSecDiv As String = CmbsecDiv.SelectedItem.ToString()

        If intTimInterval <> Integer.Parse(strSecDiv) Then
            intProtcnt = MAX_PROT
            RingBuffer.Clear()
            Me.ChartRealtime.Series(0).Points.AddXY(0, Double.NaN)
        End If

        intTimInterval = Integer.Parse(strSecDiv)
        ' X units per one-second tick: one 500-unit division holds intTimInterval seconds. For
        ' example, 5 s/div gives 100 units per tick and a 50 s window.
        intProtReal = 500 / intTimInterval

        ' Point spacing equals intProtReal for 1 to 100 s/div, so each tick adds exactly one
        ' plotted point. At 200 and 500 every unit is plotted.
        Select Case intTimInterval
            Case 1
                intProtInt = 500
            Case 2
                intProtInt = 250
            Case 5
                intProtInt = 100
            Case 10
                intProtInt = 50
            Case 20
                intProtInt = 25
            Case 50
                intProtInt = 10
            Case 100
                intProtInt = 5
            Case 200
                intProtInt = 1
            Case 500
                intProtInt = 1
        End Select


    End Sub

    ''' <summary>
    ''' Entry point for new readings from other code; it only stores them, and the next UI tick
    ''' picks them up.
    ''' </summary>
    Public Sub SetMeasData(volt As Double, curr As Double, time As Long)
        dblmeasVolt = volt '計測した値を取り込む
        dblmeasCurr = curr
        lngmeasTime = time
    End Sub
    ''' <summary>
    ''' Converts the hovered point's X back to a time. With 10 s/div the divisor is 50, so a point
    ''' at X=4000 shows lngmeasTime - (1000 / 50) = lngmeasTime - 20.
    ''' </summary>
    Private Sub ChartRealtime_GetToolTipText(sender As Object, e As System.Windows.Forms.DataVisualization.Charting.ToolTipEventArgs) Handles ChartRealtime.GetToolTipText

        ' Check the chart element that the mouse is on.
        If (e.HitTestResult.ChartElementType = ChartElementType.DataPoint) Then

            Dim time As Long = CInt(500 / intTimInterval)
            Dim index As Integer = e.HitTestResult.PointIndex
            Dim dp As DataVisualization.Charting.DataPoint = e.HitTestResult.Series.Points.Item(index)
            time = lngmeasTime - CLng((MAX_PROT - dp.XValue) / time)
            ToolTip1.SetToolTip(ChartRealtime, String.Format("経過時間:{0},{1}:{2}", _
                                                         time, _
                                                         e.HitTestResult.Series.Name, _
                                                         dp.YValues(0)))

        End If

    End Sub

    ''' <summary>
    ''' Each waveform menu switches the display and records the choice that frmRealView_Shown
    ''' restores.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        Show_VoltWav()
        My.Settings("RealShowWav") = 0
    End Sub

    Private Sub ToolStripMenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
        Show_CurrWav()
        My.Settings("RealShowWav") = 1
    End Sub

    Private Sub ToolStripMenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem9.Click
        Show_Volt_CurrWav()
        My.Settings("RealShowWav") = 2
    End Sub

    ''' <summary>
    ''' Indeterminate marks the active menu choice. The early exit keeps a repeated click from
    ''' resizing Panel2 and the chart again.
    ''' </summary>
    Public Sub Show_VoltWav()
        If ToolStripMenuItem1.CheckState = CheckState.Indeterminate Then
            Exit Sub
        End If
        ToolStripMenuItem8.CheckState = CheckState.Unchecked
        ToolStripMenuItem9.CheckState = CheckState.Unchecked
        ToolStripMenuItem1.CheckState = CheckState.Indeterminate
        If seriesVolt.Enabled = False Then
            Call Voltage_Wave_True()
        End If
        Call Current_Wave_false()
    End Sub

    Public Sub Show_CurrWav()
        If ToolStripMenuItem8.CheckState = CheckState.Indeterminate Then
            Exit Sub
        End If
        ToolStripMenuItem9.CheckState = CheckState.Unchecked
        ToolStripMenuItem1.CheckState = CheckState.Unchecked
        ToolStripMenuItem8.CheckState = CheckState.Indeterminate
        If seriesCurr.Enabled = False Then
            Call Current_Wave_True()
        End If
        Call Voltage_Wave_false()
    End Sub

    ''' <summary>
    ''' Coming from voltage-only, this turns the current trace back on; coming from current-only, it
    ''' turns the voltage trace back on.
    ''' </summary>
    Public Sub Show_Volt_CurrWav()
        If ToolStripMenuItem9.CheckState = CheckState.Indeterminate Then
            Exit Sub
        End If
        If ToolStripMenuItem1.CheckState = CheckState.Indeterminate Then
            ToolStripMenuItem1.CheckState = CheckState.Unchecked
            ToolStripMenuItem9.CheckState = CheckState.Indeterminate
            Call Current_Wave_True()
            Exit Sub
        End If
        ToolStripMenuItem8.CheckState = CheckState.Unchecked
        ToolStripMenuItem9.CheckState = CheckState.Indeterminate
        Call Voltage_Wave_True()
    End Sub

    ''' <summary>
    ''' Each visible scale needs about 37 pixels of label panel. Enabling a trace widens Panel2 to
    ''' 73 and narrows the chart by 37, and the *_false methods reverse this.
    ''' </summary>
    Private Sub Voltage_Wave_True()
        seriesVolt.Enabled = True
        Me.Panel2.Size = New System.Drawing.Size(73, Panel2.Size.Height)
        Me.ChartRealtime.Size = New System.Drawing.Size(ChartRealtime.Size.Width - 37, ChartRealtime.Size.Height)
        Me.ChartRealtime.Location = New System.Drawing.Point(Panel2.Size.Width + 3, 0)
        ' With both scales shown, current labels move to the right column at X=36, level with the
        ' voltage labels.
        Me.LblCurr.Location = New System.Drawing.Point(36, LblVolt.Location.Y)
        Me.LblCurrMax.Location = New System.Drawing.Point(36, LblVoltMax.Location.Y)
        Me.LblCurrMiddle.Location = New System.Drawing.Point(36, LblVoltMiddle.Location.Y)
        Me.LblCurrMin.Location = New System.Drawing.Point(36, LblVoltMin.Location.Y)

        Me.LblVolt.Visible = True
        Me.LblVoltMax.Visible = True
        Me.LblVoltMiddle.Visible = True
        Me.LblVoltMin.Visible = True

    End Sub

    Private Sub Voltage_Wave_false()
        seriesVolt.Enabled = False

        Me.Panel2.Size = New System.Drawing.Size(37, Panel2.Size.Height)
        Me.ChartRealtime.Size = New System.Drawing.Size(ChartRealtime.Size.Width + 37, ChartRealtime.Size.Height)
        Me.ChartRealtime.Location = New System.Drawing.Point(Panel2.Size.Width + 3, 0)
        ' With voltage hidden, current labels take over the voltage label positions in the single
        ' remaining column.
        Me.LblCurr.Location = Me.LblVolt.Location
        Me.LblCurrMax.Location = Me.LblVoltMax.Location
        Me.LblCurrMiddle.Location = Me.LblVoltMiddle.Location
        Me.LblCurrMin.Location = Me.LblVoltMin.Location

        LblVolt.Visible = False
        LblVoltMax.Visible = False
        LblVoltMiddle.Visible = False
        LblVoltMin.Visible = False

    End Sub
    Private Sub Current_Wave_True()
        seriesCurr.Enabled = True
        Me.LblCurr.Visible = True
        Me.LblCurrMax.Visible = True
        Me.LblCurrMiddle.Visible = True
        Me.LblCurrMin.Visible = True

        Me.Panel2.Size = New System.Drawing.Size(73, Panel2.Size.Height)
        Me.ChartRealtime.Size = New System.Drawing.Size(ChartRealtime.Size.Width - 37, ChartRealtime.Size.Height)
        Me.ChartRealtime.Location = New System.Drawing.Point(Panel2.Size.Width + 3, 0)

    End Sub

    Private Sub Current_Wave_false()
        seriesCurr.Enabled = False
        Me.LblCurr.Visible = False
        Me.LblCurrMax.Visible = False
        Me.LblCurrMiddle.Visible = False
        Me.LblCurrMin.Visible = False

        Me.Panel2.Size = New System.Drawing.Size(37, Panel2.Size.Height)
        Me.ChartRealtime.Size = New System.Drawing.Size(ChartRealtime.Size.Width + 37, ChartRealtime.Size.Height)
        Me.ChartRealtime.Location = New System.Drawing.Point(Panel2.Size.Width + 3, 0)
    End Sub

    ''' <summary>
    ''' Form background color; it is stored and applied directly, without Color_Set.
    ''' </summary>
    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        Me.ColorDialog1.Color = Me.BackColor
        If Me.ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            My.Settings("RealFrmCol") = Me.ColorDialog1.Color
            Me.BackColor = Me.ColorDialog1.Color
            Me.ChartRealtime.BackColor = Me.ColorDialog1.Color
        End If
    End Sub

    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        Me.ColorDialog1.Color = Me.ChartRealtime.ChartAreas(0).BackColor
        If Me.ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            My.Settings("RealBackCol") = Me.ColorDialog1.Color
            Me.ChartRealtime.ChartAreas(0).BackColor = Me.ColorDialog1.Color
        End If
    End Sub

    Private Sub ToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click
        Me.ColorDialog1.Color = Me.ChartRealtime.ChartAreas(0).AxisX.MinorGrid.LineColor
        If Me.ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            My.Settings("RealGridCol") = Me.ColorDialog1.Color
            Me.ChartRealtime.ChartAreas(0).AxisX.MinorGrid.LineColor = Me.ColorDialog1.Color
            Me.ChartRealtime.ChartAreas(0).AxisY.MinorGrid.LineColor = Me.ColorDialog1.Color
            Me.ChartRealtime.ChartAreas(0).AxisY2.MinorGrid.LineColor = Me.ColorDialog1.Color
        End If
    End Sub

    ''' <summary>
    ''' Voltage color also sets the voltage label colors, so it is applied through Color_Set.
    ''' </summary>
    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        Me.ColorDialog1.Color = Me.ChartRealtime.Series(0).Color
        If Me.ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            My.Settings("RealVoltCol") = Me.ColorDialog1.Color
            Call Color_Set()
        End If
    End Sub

    Private Sub ToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
        Me.ColorDialog1.Color = Me.ChartRealtime.Series(1).Color
        If Me.ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            My.Settings("RealCurrCol") = Me.ColorDialog1.Color
            Call Color_Set()
        End If
    End Sub
End Class
