' STAND-IN for the measuring instrument, which can't be had here. It reads the CSV file named by the
' environment variable MEAS_DEVICE_FILE, one "volt,curr" row a reading, starting again after the
' last row. With no file named it gives no reading.
Public Class MeasDevice
    Private ReadOnly rows As String() = {}
    Private index As Integer

    Public Sub New()
        Dim path As String = Environment.GetEnvironmentVariable("MEAS_DEVICE_FILE")
        If Not String.IsNullOrEmpty(path) Then
            rows = IO.File.ReadAllLines(path)
        End If
    End Sub

    ''' <summary>Takes the next reading; False when the device gives none.</summary>
    Public Function Read(ByRef volt As Double, ByRef curr As Double) As Boolean
        If rows.Length = 0 Then Return False
        Dim cells As String() = rows(index).Split(","c)
        volt = Double.Parse(cells(0), Globalization.CultureInfo.InvariantCulture)
        curr = Double.Parse(cells(1), Globalization.CultureInfo.InvariantCulture)
        index = (index + 1) Mod rows.Length
        Return True
    End Function
End Class
