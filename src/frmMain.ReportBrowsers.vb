' Declares two WebBrowser controls on the main form; WithEvents lets form methods handle their
' events through Handles clauses.
Imports Microsoft.VisualBasic.FileIO
Imports System.IO
Imports Microsoft.Office.Interop
Imports WindowsApplication1.clsGlobal

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Public WithEvents wbSourceInfo As System.Windows.Forms.WebBrowser
    Public WithEvents wbTargetInfo As System.Windows.Forms.WebBrowser
End Class
