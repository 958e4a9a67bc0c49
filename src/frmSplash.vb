''' <summary>
''' Shown by Form1_Load while the history data load, and closed when they are on display.
''' </summary>
Public Class frmSplash
End Class
