''' <summary>
''' Window opened from Form1's version link; its LB_Version label shows Form1's title.
''' </summary>
Public Class Form_Version
End Class
