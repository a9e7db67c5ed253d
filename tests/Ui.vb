Imports System.Reflection
Imports WindowsApplication.My

''' <summary>Runs the program's own forms the way frmMain joins them, and reaches the viewer's private parts.</summary>
Friend Module Ui
    ''' <summary>
    ''' Starts frmMain (the default instance that the viewer reads) with the instrument reading
    ''' csvRows, checks chkRealview, hands both forms to the test and closes them after.
    ''' </summary>
    Sub WithViewer(test As Action(Of frmMain, frmRealTimeViewer), ParamArray csvRows As String())
        MySettings.Default.Reset()
        Dim csv As String = IO.Path.GetTempFileName()
        IO.File.WriteAllLines(csv, csvRows)
        Environment.SetEnvironmentVariable("MEAS_DEVICE_FILE", csv)
        Dim main As frmMain = MyProject.Forms.frmMain
        main.Show()
        main.chkRealview.Checked = True
        Dim viewer As frmRealTimeViewer = MyProject.Forms.frmRealTimeViewer
        Application.DoEvents()
        Try
            test(main, viewer)
        Finally
            main.chkRealview.Checked = False
            main.Dispose()
            IO.File.Delete(csv)
        End Try
    End Sub

    ''' <summary>Pumps the message loop until done holds or ms pass.</summary>
    Function PumpUntil(done As Func(Of Boolean), Optional ms As Integer = 10000) As Boolean
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do Until done()
            If sw.ElapsedMilliseconds > ms Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return True
    End Function

    Function Member(obj As Object, name As String) As Object
        Return obj.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(obj)
    End Function

    Function Invoke(obj As Object, name As String, ParamArray args As Object()) As Object
        Return obj.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(obj, args)
    End Function

    ''' <summary>One refresh tick of the viewer, as its refresh thread posts it.</summary>
    Sub Tick(viewer As frmRealTimeViewer, Optional times As Integer = 1)
        For i As Integer = 1 To times
            Invoke(viewer, "ChartRealtime_Access")
        Next
    End Sub

    ''' <summary>Types text into a range box and presses Enter.</summary>
    Sub Enter(viewer As frmRealTimeViewer, box As TextBox, text As String)
        box.Text = text
        Invoke(viewer, box.Name & "_KeyPress", box, New KeyPressEventArgs(ChrW(Keys.Return)))
    End Sub

    Function Points(series As Series) As String
        Return String.Join(" ", series.Points.Select(Function(p) $"({p.XValue},{p.YValues(0)})"))
    End Function
End Module
