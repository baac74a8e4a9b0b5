''' <summary>
''' Shows a dtlog as HTML, with the line that was searched for marked; ShowfrmDisplay fills wb.
''' </summary>
Public Class frmLogDisplay
End Class
