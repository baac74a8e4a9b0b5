Imports System.Net.Mail
Imports System.Text.RegularExpressions

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Clears the target DTInfo
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ClearTarget()
        wbTargetInfo.Visible = True
        txtTargetPath.Text = "Select target DTInfo folder"
        wbTargetInfo.DocumentText = strInitialBrowserText
        dgvTargetApp.DataSource = Nothing
        dgvTargetSys.DataSource = Nothing
        ' CancelThread blocks until the worker has stopped, so later fields are reset with no load
        ' still running.
        EventLoader.CancelThread(bwTargetApp)
        EventLoader.CancelThread(bwTargetSys)
        lblTargetAppStatus.Text = ""
        lblTargetSysStatus.Text = ""
        btnTargetAppCancel.Enabled = False
        btnTargetSysCancel.Enabled = False
        wbTargetApp.DocumentText = ""
        wbTargetSys.DocumentText = ""
        strTargetPath = ""
        strTargetTimezone = ""
        strTargetName = ""
        strTargetVersion = ""

        ' Target menu items stay disabled until a target is loaded again.
        For Each temp_menu_item As ToolStripMenuItem In cmsTarget.Items
            temp_menu_item.Enabled = False
        Next
    End Sub

    ''' <summary>
    ''' Switches the source and target systems
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSwithSourceTarget_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSwithSourceTarget.Click
        Dim temp As String
        Dim server As ServerInfo
        Dim strPathToUse As String

        ' All four loaders are stopped before anything is exchanged, so no load is in flight while
        ' the grids, paths and browser texts trade places.
        EventLoader.CancelThread(bwSourceApp)
        EventLoader.CancelThread(bwSourceSys)
        EventLoader.CancelThread(bwTargetApp)
        EventLoader.CancelThread(bwTargetSys)


        'stop event thread

        temp = CStr(strSourcePath)
        strSourcePath = strTargetPath
        strTargetPath = temp

        temp = CStr(strSourceName)
        strSourceName = strTargetName
        strTargetName = temp

        temp = CStr(strSourceVersion)
        strSourceVersion = strTargetVersion
        strTargetVersion = temp

        temp = txtSourcePath.Text
        txtSourcePath.Text = txtTargetPath.Text
        txtTargetPath.Text = temp

        temp = CStr(strSourceTimezone)
        strSourceTimezone = strTargetTimezone
        strTargetTimezone = temp

        temp = wbSourceInfo.DocumentText
        wbSourceInfo.DocumentText = wbTargetInfo.DocumentText
        wbTargetInfo.DocumentText = temp

        temp = wbSourceApp.DocumentText
        wbSourceApp.DocumentText = wbTargetApp.DocumentText
        wbTargetApp.DocumentText = temp

        temp = wbSourceSys.DocumentText
        wbSourceSys.DocumentText = wbTargetSys.DocumentText
        wbTargetSys.DocumentText = temp

        Dim dtTemp As DataTable

        dtTemp = dgvSourceApp.DataSource
        dgvSourceApp.DataSource = dgvTargetApp.DataSource
        dgvTargetApp.DataSource = dtTemp

        dtTemp = dgvSourceSys.DataSource
        dgvSourceSys.DataSource = dgvTargetSys.DataSource
        dgvTargetSys.DataSource = dtTemp

        ' One ServerInfo is reused for both sides. Its properties are set again before each
        ' BuildContextMenu call.
        server = New ServerInfo

        strPathToUse = ""

        ' An empty or missing path fails Directory.Exists, so that side gets no rebuilt menu. The
        ' "Application Manager" subfolder is preferred when present.
        If IO.Directory.Exists(strSourcePath) Then
            If (IO.Directory.Exists(strSourcePath & "\Application Manager")) Then
                strPathToUse = strSourcePath & "\Application Manager"
            Else
                strPathToUse = strSourcePath
            End If

            server.DTInfoPath = strSourcePath
            server.DtamPath = strPathToUse
            server.IsSource = True
            server.BuildContextMenu()
        End If

        If IO.Directory.Exists(strTargetPath) Then
            If (IO.Directory.Exists(strTargetPath & "\Application Manager")) Then
                strPathToUse = strTargetPath & "\Application Manager"
            Else
                strPathToUse = strTargetPath
            End If

            server.DTInfoPath = strTargetPath
            server.DtamPath = strPathToUse
            server.IsSource = False
            server.BuildContextMenu()
        End If

    End Sub

    ''' <summary>
    ''' Sends an email to Support
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SendEmail()

        Dim msg As MailMessage
        Dim smtp As SmtpClient
        Dim strBody As String
        Dim strFromEmail As String
        Dim strSubject = ""
        Dim strPath As String
        Dim strCaseNumber As String

        strSubject = ""
        strBody = ""
        strFromEmail = ""
        strCaseNumber = ""

        If (strSourcePath <> "") Then
            strPath = strSourcePath
        Else
            strPath = strTargetPath
        End If

        While True
            Try
                ' The last match wins. For example, "D:\CAS-111111\x\CAS-222222" gives
                ' "CAS-222222". With no match, matches(-1) throws and the case number becomes "".
                ' Only six digits are taken, so "CAS-1234567" yields "CAS-123456".
                Dim matches As MatchCollection = Regex.Matches(strPath, "CAS-\d\d\d\d\d\d", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
                strCaseNumber = matches(matches.Count - 1).Value
            Catch ex As Exception
                strCaseNumber = ""
            End Try

            If strCaseNumber = "" Then
                ' The entered text goes back through the same pattern. Text without a case number
                ' prompts again, and an empty answer (including Cancel) returns without sending.
                strPath = (InputBox("Enter the case number (e.g., CAS-123456):", "Enter Case Number", "CAS-"))

                If (strPath = "") Then
                    Exit Sub
                End If
            Else
                Exit While
            End If
        End While


        strSubject = strCaseNumber & " / DTInfo Analyst Report"

        ' A side is reported only when its name is set. ClearTarget resets the name to "", which
        ' drops that side from the body.
        If (strSourceName <> "") Then
            strBody = strBody & "<b>SOURCE</b><div style='margin-left: .5in'>" & vbCrLf & Replace(wbSourceInfo.Document.Body.InnerHtml, "(clickable)", "") & "</div><p>&nbsp;<p>&nbsp;"
        End If

        If (strTargetName <> "") Then
            strBody = strBody & "<b>TARGET</b><div style='margin-left: .5in'>" & vbCrLf & Replace(wbTargetInfo.Document.Body.InnerHtml, "(clickable)", "") & "</div>"
        End If

        'build email
        msg = New MailMessage()
        msg.IsBodyHtml = True
        msg.To.Add("support@company.example")
        msg.From = New MailAddress(GetUserAddress())
        msg.Subject = strSubject
        msg.Body = strBody

        smtp = New SmtpClient("mail.corp.example")
        smtp.Send(msg)

    End Sub

    ''' <summary>
    ''' Returns the email address of the current user
    ''' based only on the user name
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function GetUserAddress()
        Dim strUserName As String
        Dim strFullUserName As String
        Dim intPos As Integer
        Dim strDomainName As String

        strFullUserName = My.User.Name

        intPos = strFullUserName.LastIndexOf("\")

        strUserName = strFullUserName.Substring(intPos + 1)
        strDomainName = "(do_not_reply)@company.example"

        Return strUserName & strDomainName
    End Function

    ''' <summary>
    ''' Sends the report email to Support
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEmail.Click
        SendEmail()
    End Sub

    ''' <summary>
    ''' Calls the reparse function on the source with the source path,
    ''' overwriting the previously saved AnalystReport.xml
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub miSourceReparse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miSourceReparse.Click
        Reparse(True)
    End Sub

    ''' <summary>
    ''' Calls the reparse function on the target the target path,
    ''' overwriting the previously saved AnalystReport.xml
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub miTargetReparse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miTargetReparse.Click
        Reparse(False)
    End Sub

    ''' <summary>
    ''' This function allows to reparse source or target by just deleting the analyst report
    ''' Very simple function but it avoids redundant code
    ''' </summary>
    ''' <param name="bolIsSource">bolIsSource is a boolean that states if user wants to reparse source or target</param>
    ''' <remarks></remarks>
    Public Sub Reparse(ByVal bolIsSource As Boolean)
        Dim strPathToEvaluate As String

        strPathToEvaluate = IIf(bolIsSource, strSourcePath, strTargetPath)

        ' DeleteFile throws if AnalystReport.xml is absent, and then CollectInfo is not reached.
        My.Computer.FileSystem.DeleteFile(strPathToEvaluate & "\" & "AnalystReport.xml")

        CollectInfo(strPathToEvaluate, bolIsSource)

    End Sub

    ''' <summary>
    ''' Deletes the analyzed DTInfo folder so it can
    ''' be analyzed again.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub miSourceDeleteFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miSourceDeleteFiles.Click
        Dim dial As Integer
        Dim temp
        dial = MsgBox("This will delete the (extracted) files of this DTInfo.  Are you sure you want to delete them?", MsgBoxStyle.YesNo, "Confirm File Delete")

        If (dial = MsgBoxResult.No) Then
            Exit Sub
        End If

        ' The path is copied before ClearSource runs, and the delete uses the copy.
        temp = strSourcePath

        ClearSource()
        My.Computer.FileSystem.DeleteDirectory(temp, FileIO.DeleteDirectoryOption.DeleteAllContents)
    End Sub

    ''' <summary>
    ''' Deletes the analyzed DTInfo folder so it can
    ''' be analyzed again.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub miTargetDeleteFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miTargetDeleteFiles.Click
        Dim dial As Integer
        Dim temp
        dial = MsgBox("This will delete the (extracted) files of this DTInfo.  Are you sure you want to delete them?", MsgBoxStyle.YesNo, "Confirm File Delete")

        If (dial = MsgBoxResult.No) Then
            Exit Sub
        End If

        ' The path is copied first because ClearTarget sets strTargetPath to "". Clearing first
        ' also stops both target loaders before their folder is removed.
        temp = strTargetPath

        ClearTarget()
        My.Computer.FileSystem.DeleteDirectory(temp, FileIO.DeleteDirectoryOption.DeleteAllContents)
    End Sub

    ''' <summary>
    ''' Collects the logfiles for the source system
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub miSourceLogsCombined_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miSourceLogsCombined.Click
        RunFile("dtlogs-all.dtl", True)
    End Sub

    ''' <summary>
    ''' Collects the logfiles for the target system
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub miTargetLogsCombined_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles miTargetLogsCombined.Click
        RunFile("dtlogs-all.dtl", False)
    End Sub

    ''' <summary>
    ''' Creates a shortcut (.lnk) in the given folder
    ''' </summary>
    ''' <param name="shortcutName"></param>
    ''' <param name="creationDir"></param>
    ''' <param name="targetFullpath"></param>
    ''' <param name="workingDir"></param>
    ''' <remarks></remarks>
    Private Sub CreateShortCut(shortcutName As String, creationDir As String, targetFullpath As String, workingDir As String)
        Dim WshShell As IWshRuntimeLibrary.WshShell
        Dim file As String
        Dim MyShortcut As IWshRuntimeLibrary.IWshShortcut

        WshShell = New IWshRuntimeLibrary.WshShell

        file = creationDir & "\" & shortcutName & ".lnk"

        MyShortcut = DirectCast(WshShell.CreateShortcut(file), IWshRuntimeLibrary.IWshShortcut)
        MyShortcut.TargetPath = targetFullpath
        ' WindowStyle 1 opens the target in a normal, activated window.
        MyShortcut.WindowStyle = 1I
        MyShortcut.Description = shortcutName
        MyShortcut.WorkingDirectory = workingDir
        MyShortcut.Save()

    End Sub

    ''' <summary>
    ''' The field order and types match the Win32 COPYDATASTRUCT used with WM_COPYDATA. Reordering
    ''' them breaks marshalling.
    ''' </summary>
    Private Structure COPYDATASTRUCT
        Public dwData As IntPtr
        Public cbData As Integer
        Public lpData As IntPtr
    End Structure

    Public Delegate Sub ShowfrmDisplayDelegate(ByVal value As Object)
End Class
