''' <summary>
''' Empty code half of a window whose one chart holds two series.
''' </summary>
Public Class frmGraphCollection2

End Class
