' Lets the user pick a source or target folder: both buttons call BrowseForFolder with a flag,
' which shows the shared folder dialog and hands the chosen path and the unchanged flag to
' CollectInfo.
Option Strict Off
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.IO.Path


Imports DTCommon.clsPublic
Imports DTCommon.clsLogFile
Imports DTCommon.clsCollectInfo
Imports DTCommon.clsZipFiles
Imports DTCommon.clsUtility
Imports DTCommon.clsGetCompID
Imports System.Security.Cryptography
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared fields, so one instance of each worker exists for the whole process and is shared by
    ''' every frmMain.
    ''' </summary>
    Public Shared bwSourceApp As New BackgroundWorker()
    Public Shared bwSourceSys As New BackgroundWorker()
    Public Shared bwTargetApp As New BackgroundWorker()
    Public Shared bwTargetSys As New BackgroundWorker()

    Private Sub btnSelectSource_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectSource.Click
        Call BrowseForFolder(True)

    End Sub

    ''' <summary>
    ''' bolIsSource is True from the source button and False from the target button.
    ''' </summary>
    Private Sub BrowseForFolder(ByVal bolIsSource As Boolean)

        Dim strFolderSelected As String = ""

        ' A cancelled dialog leaves the path empty, whatever folder it showed before.
        If FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then strFolderSelected = FolderBrowserDialog1.SelectedPath

        ' CollectInfo runs only for a non-empty path, so a cancel does nothing.
        If strFolderSelected <> "" Then
            Call CollectInfo(strFolderSelected, bolIsSource)

        End If

    End Sub

    Private Sub btnSelectTgt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectTgt.Click
        Call BrowseForFolder(False)


    End Sub

End Class
