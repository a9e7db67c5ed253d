''' <summary>
''' The newest MAX_PROT (voltage, current) samples behind the viewer's sweep, one per x unit of the
''' chart. Voltage and current are read apart, so each keeps its own read position and oldest sample.
''' </summary>
Public Class MyRingBuffer
    Private Const MAX_PROT As Integer = 5000

    Private ReadOnly chVolt As New Channel
    Private ReadOnly chCurr As New Channel

    ''' <summary>Stores one sample as the newest (over the oldest once full); both reads restart there.</summary>
    Public Sub SetData(volt As Double, curr As Double)
        chVolt.Put(volt)
        chCurr.Put(curr)
    End Sub

    ''' <summary>True takes out the oldest sample; False reads at the read position and steps one older.</summary>
    Public Function GetVoltData(takeOut As Boolean) As Double
        Return chVolt.GetData(takeOut)
    End Function

    Public Function GetCurrData(takeOut As Boolean) As Double
        Return chCurr.GetData(takeOut)
    End Function

    ''' <summary>Moves both read positions to the oldest sample.</summary>
    Public Sub ShiftData()
        chVolt.ReadPos = 0
        chCurr.ReadPos = 0
    End Sub

    Public Sub Clear()
        chVolt.Count = 0
        chCurr.Count = 0
    End Sub

    Private Class Channel
        Private ReadOnly data(MAX_PROT - 1) As Double
        Private oldest As Integer
        Public Count As Integer
        ''' <summary>Counted from the oldest sample (0).</summary>
        Public ReadPos As Integer

        Public Sub Put(value As Double)
            If Count = MAX_PROT Then
                data(oldest) = value
                oldest = (oldest + 1) Mod MAX_PROT
            Else
                data((oldest + Count) Mod MAX_PROT) = value
                Count += 1
            End If
            ReadPos = Count - 1
        End Sub

        Public Function GetData(takeOut As Boolean) As Double
            If Count = 0 Then Return 0
            Dim value As Double = data((oldest + If(takeOut, 0, ReadPos)) Mod MAX_PROT)
            If takeOut Then
                oldest = (oldest + 1) Mod MAX_PROT
                Count -= 1
            End If
            ReadPos = Math.Max(ReadPos - 1, 0)
            Return value
        End Function
    End Class
End Class
