<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRealTimeViewer
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Legend2 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series2 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRealTimeViewer))
        Me.ChartRealtime = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtMinAmp = New System.Windows.Forms.TextBox()
        Me.txtMaxAmp = New System.Windows.Forms.TextBox()
        Me.txtMinVolt = New System.Windows.Forms.TextBox()
        Me.txtMaxVolt = New System.Windows.Forms.TextBox()
        Me.CmbsecDiv = New System.Windows.Forms.ComboBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.LblCurr = New System.Windows.Forms.Label()
        Me.LblVolt = New System.Windows.Forms.Label()
        Me.LblCurrMin = New System.Windows.Forms.Label()
        Me.LblCurrMiddle = New System.Windows.Forms.Label()
        Me.LblVoltMin = New System.Windows.Forms.Label()
        Me.LblCurrMax = New System.Windows.Forms.Label()
        Me.LblVoltMiddle = New System.Windows.Forms.Label()
        Me.LblVoltMax = New System.Windows.Forms.Label()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuWaveSelect = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.ChartRealtime, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ChartRealtime
        '
        Me.ChartRealtime.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChartRealtime.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ChartRealtime.ContextMenuStrip = Me.ContextMenuStrip1
        Me.ChartRealtime.IsSoftShadows = False
        Legend2.Name = "Legend1"
        Me.ChartRealtime.Legends.Add(Legend2)
        Me.ChartRealtime.Location = New System.Drawing.Point(76, 0)
        Me.ChartRealtime.Name = "ChartRealtime"
        Series2.Legend = "Legend1"
        Series2.Name = "Series1"
        Me.ChartRealtime.Series.Add(Series2)
        Me.ChartRealtime.Size = New System.Drawing.Size(641, 513)
        Me.ChartRealtime.TabIndex = 0
        Me.ChartRealtime.Text = "Chart1"
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'Timer2
        '
        Me.Timer2.Interval = 1000
        '
        'Panel1
        '
        Me.Panel1.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.txtMinAmp)
        Me.Panel1.Controls.Add(Me.txtMaxAmp)
        Me.Panel1.Controls.Add(Me.txtMinVolt)
        Me.Panel1.Controls.Add(Me.txtMaxVolt)
        Me.Panel1.Controls.Add(Me.CmbsecDiv)
        Me.Panel1.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Panel1.Location = New System.Drawing.Point(710, 133)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(106, 247)
        Me.Panel1.TabIndex = 9
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(3, 181)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(93, 15)
        Me.Label8.TabIndex = 21
        Me.Label8.Text = "時間表示スケール"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 93)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(97, 15)
        Me.Label5.TabIndex = 20
        Me.Label5.Text = "電流表示範囲[A]"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(3, 4)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(97, 15)
        Me.Label7.TabIndex = 19
        Me.Label7.Text = "電圧表示範囲[V]"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(55, 196)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(51, 15)
        Me.Label6.TabIndex = 18
        Me.Label6.Text = "[s/DIV]"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 143)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(31, 15)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "最小"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 114)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(31, 15)
        Me.Label4.TabIndex = 16
        Me.Label4.Text = "最大"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 54)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(31, 15)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "最小"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(31, 15)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "最大"
        '
        'txtMinAmp
        '
        Me.txtMinAmp.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtMinAmp.Location = New System.Drawing.Point(35, 140)
        Me.txtMinAmp.MaxLength = 6
        Me.txtMinAmp.Name = "txtMinAmp"
        Me.txtMinAmp.Size = New System.Drawing.Size(60, 23)
        Me.txtMinAmp.TabIndex = 13
        '
        'txtMaxAmp
        '
        Me.txtMaxAmp.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtMaxAmp.Location = New System.Drawing.Point(35, 111)
        Me.txtMaxAmp.MaxLength = 6
        Me.txtMaxAmp.Name = "txtMaxAmp"
        Me.txtMaxAmp.Size = New System.Drawing.Size(60, 23)
        Me.txtMaxAmp.TabIndex = 12
        '
        'txtMinVolt
        '
        Me.txtMinVolt.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtMinVolt.Location = New System.Drawing.Point(35, 51)
        Me.txtMinVolt.MaxLength = 6
        Me.txtMinVolt.Name = "txtMinVolt"
        Me.txtMinVolt.Size = New System.Drawing.Size(60, 23)
        Me.txtMinVolt.TabIndex = 11
        '
        'txtMaxVolt
        '
        Me.txtMaxVolt.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtMaxVolt.Location = New System.Drawing.Point(35, 22)
        Me.txtMaxVolt.MaxLength = 6
        Me.txtMaxVolt.Name = "txtMaxVolt"
        Me.txtMaxVolt.Size = New System.Drawing.Size(60, 23)
        Me.txtMaxVolt.TabIndex = 10
        '
        'CmbsecDiv
        '
        Me.CmbsecDiv.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbsecDiv.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CmbsecDiv.FormattingEnabled = True
        Me.CmbsecDiv.Location = New System.Drawing.Point(35, 214)
        Me.CmbsecDiv.Name = "CmbsecDiv"
        Me.CmbsecDiv.Size = New System.Drawing.Size(60, 23)
        Me.CmbsecDiv.TabIndex = 9
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel2.Controls.Add(Me.LblCurr)
        Me.Panel2.Controls.Add(Me.LblVolt)
        Me.Panel2.Controls.Add(Me.LblCurrMin)
        Me.Panel2.Controls.Add(Me.LblCurrMiddle)
        Me.Panel2.Controls.Add(Me.LblVoltMin)
        Me.Panel2.Controls.Add(Me.LblCurrMax)
        Me.Panel2.Controls.Add(Me.LblVoltMiddle)
        Me.Panel2.Controls.Add(Me.LblVoltMax)
        Me.Panel2.Location = New System.Drawing.Point(4, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(73, 513)
        Me.Panel2.TabIndex = 10
        '
        'LblCurr
        '
        Me.LblCurr.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblCurr.BackColor = System.Drawing.SystemColors.Window
        Me.LblCurr.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblCurr.Location = New System.Drawing.Point(36, 5)
        Me.LblCurr.Name = "LblCurr"
        Me.LblCurr.Size = New System.Drawing.Size(33, 15)
        Me.LblCurr.TabIndex = 9
        Me.LblCurr.Text = "[A]"
        '
        'LblVolt
        '
        Me.LblVolt.BackColor = System.Drawing.SystemColors.Window
        Me.LblVolt.ForeColor = System.Drawing.Color.DodgerBlue
        Me.LblVolt.Location = New System.Drawing.Point(0, 5)
        Me.LblVolt.Name = "LblVolt"
        Me.LblVolt.Size = New System.Drawing.Size(33, 15)
        Me.LblVolt.TabIndex = 8
        Me.LblVolt.Text = "[V]"
        '
        'LblCurrMin
        '
        Me.LblCurrMin.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblCurrMin.BackColor = System.Drawing.SystemColors.Window
        Me.LblCurrMin.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblCurrMin.Location = New System.Drawing.Point(36, 478)
        Me.LblCurrMin.Name = "LblCurrMin"
        Me.LblCurrMin.Size = New System.Drawing.Size(40, 15)
        Me.LblCurrMin.TabIndex = 5
        Me.LblCurrMin.Text = "Label1"
        '
        'LblCurrMiddle
        '
        Me.LblCurrMiddle.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.LblCurrMiddle.BackColor = System.Drawing.SystemColors.Window
        Me.LblCurrMiddle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblCurrMiddle.Location = New System.Drawing.Point(36, 244)
        Me.LblCurrMiddle.Name = "LblCurrMiddle"
        Me.LblCurrMiddle.Size = New System.Drawing.Size(40, 15)
        Me.LblCurrMiddle.TabIndex = 6
        Me.LblCurrMiddle.Text = "Label1"
        '
        'LblVoltMin
        '
        Me.LblVoltMin.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LblVoltMin.BackColor = System.Drawing.SystemColors.Window
        Me.LblVoltMin.ForeColor = System.Drawing.Color.DodgerBlue
        Me.LblVoltMin.Location = New System.Drawing.Point(0, 478)
        Me.LblVoltMin.Name = "LblVoltMin"
        Me.LblVoltMin.Size = New System.Drawing.Size(40, 15)
        Me.LblVoltMin.TabIndex = 7
        Me.LblVoltMin.Text = "Label1"
        '
        'LblCurrMax
        '
        Me.LblCurrMax.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblCurrMax.BackColor = System.Drawing.SystemColors.Window
        Me.LblCurrMax.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblCurrMax.Location = New System.Drawing.Point(36, 23)
        Me.LblCurrMax.Name = "LblCurrMax"
        Me.LblCurrMax.Size = New System.Drawing.Size(40, 15)
        Me.LblCurrMax.TabIndex = 2
        Me.LblCurrMax.Text = "1000"
        '
        'LblVoltMiddle
        '
        Me.LblVoltMiddle.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.LblVoltMiddle.BackColor = System.Drawing.SystemColors.Window
        Me.LblVoltMiddle.ForeColor = System.Drawing.Color.DodgerBlue
        Me.LblVoltMiddle.Location = New System.Drawing.Point(0, 244)
        Me.LblVoltMiddle.Name = "LblVoltMiddle"
        Me.LblVoltMiddle.Size = New System.Drawing.Size(40, 15)
        Me.LblVoltMiddle.TabIndex = 3
        Me.LblVoltMiddle.Text = "Label1"
        '
        'LblVoltMax
        '
        Me.LblVoltMax.BackColor = System.Drawing.SystemColors.Window
        Me.LblVoltMax.ForeColor = System.Drawing.Color.DodgerBlue
        Me.LblVoltMax.Location = New System.Drawing.Point(0, 23)
        Me.LblVoltMax.Name = "LblVoltMax"
        Me.LblVoltMax.Size = New System.Drawing.Size(40, 15)
        Me.LblVoltMax.TabIndex = 4
        Me.LblVoltMax.Text = "1000"
        '
        'ColorDialog1
        '
        Me.ColorDialog1.FullOpen = True
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuWaveSelect, Me.ToolStripMenuItem2})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(125, 48)
        '
        'mnuWaveSelect
        '
        Me.mnuWaveSelect.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripMenuItem8, Me.ToolStripMenuItem9})
        Me.mnuWaveSelect.Name = "mnuWaveSelect"
        Me.mnuWaveSelect.Size = New System.Drawing.Size(124, 22)
        Me.mnuWaveSelect.Text = "波形選択"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(136, 22)
        Me.ToolStripMenuItem1.Text = "電圧"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(136, 22)
        Me.ToolStripMenuItem8.Text = "電流"
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Checked = True
        Me.ToolStripMenuItem9.CheckState = System.Windows.Forms.CheckState.Indeterminate
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(136, 22)
        Me.ToolStripMenuItem9.Text = "電圧＋電流"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem3, Me.ToolStripMenuItem4, Me.ToolStripMenuItem5, Me.ToolStripMenuItem6, Me.ToolStripMenuItem7})
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(124, 22)
        Me.ToolStripMenuItem2.Text = "色設定"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(148, 22)
        Me.ToolStripMenuItem3.Text = "ビューア背景"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(148, 22)
        Me.ToolStripMenuItem4.Text = "グラフ背景"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(148, 22)
        Me.ToolStripMenuItem5.Text = "補助線"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(148, 22)
        Me.ToolStripMenuItem6.Text = "電圧波形"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(148, 22)
        Me.ToolStripMenuItem7.Text = "電流波形"
        '
        'frmRealTimeViewer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(822, 512)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.ChartRealtime)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmRealTimeViewer"
        Me.Text = "リアルタイムビューア"
        CType(Me.ChartRealtime, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ChartRealtime As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtMinAmp As System.Windows.Forms.TextBox
    Friend WithEvents txtMaxAmp As System.Windows.Forms.TextBox
    Friend WithEvents txtMinVolt As System.Windows.Forms.TextBox
    Friend WithEvents txtMaxVolt As System.Windows.Forms.TextBox
    Friend WithEvents CmbsecDiv As System.Windows.Forms.ComboBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents LblCurrMin As System.Windows.Forms.Label
    Friend WithEvents LblCurrMiddle As System.Windows.Forms.Label
    Friend WithEvents LblVoltMin As System.Windows.Forms.Label
    Friend WithEvents LblCurrMax As System.Windows.Forms.Label
    Friend WithEvents LblVoltMiddle As System.Windows.Forms.Label
    Friend WithEvents LblVoltMax As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents LblCurr As System.Windows.Forms.Label
    Friend WithEvents LblVolt As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuWaveSelect As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem
End Class
