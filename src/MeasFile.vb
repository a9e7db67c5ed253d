''' <summary>
''' The measurement file's state that the real-time viewer reads. Nothing in this program records a
''' measurement file, so blnMeasFileEna stays False.
''' </summary>
Public Class MeasFile
    Public blnMeasFileEna As Boolean
End Class
