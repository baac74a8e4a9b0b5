' Loads stored settings into the dialog's controls, keeps dependent controls and the path warning
' icon in step as options are toggled, and writes choices back to My.Settings only when OK passes
' its checks. btnOK assigns settings in order and can exit part way: if the Event Log Explorer
' path fails, the extraction directory is already assigned in memory but Save is never reached.
' Cancel closes without saving. A separate button adds two folder context-menu commands to the
' registry.
Imports Microsoft.Win32

Public Class frmOptions

    Private Sub frmOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Pre-set location of form
        Dim frmLoc As New Point
        Try
            ' Centres this form over frmMain, e.g. main at X=100 and width 800 with this form 400
            ' wide gives 100 + 400 - 200 = 300. If anything fails, the form keeps its designer
            ' location.
            frmLoc.X = frmMain.Location.X + frmMain.Width / 2 - Me.Width / 2
            frmLoc.Y = frmMain.Location.Y + frmMain.Height / 2 - Me.Height / 2
            Me.Location = frmLoc
        Catch ex As Exception
        End Try

        ' Set options
        tbExtractDir.Text = My.Settings.ExtractDir
        cbMonthsOfEvents.SelectedItem = My.Settings.MonthsOfEventsToCollect
        ' An empty ExtractDir means the default extraction location, so the path box is disabled
        ' instead of showing an empty path.
        If My.Settings.ExtractDir = "" Then
            rbExtractDefault.Checked = True
            tbExtractDir.Enabled = False
        Else
            rbExtractionDirectory.Checked = True
        End If

        ' The warning icon is set here only when the option is on; otherwise it keeps its designer
        ' visibility.
        If My.Settings.UseEventLogExplorer Then
            cbUseEventExplorer.Checked = True
            If Not System.IO.File.Exists(My.Settings.EventLogExplorerPath) Then
                pbELEPathWarning.Visible = True
            Else
                pbELEPathWarning.Visible = False
            End If
        End If

        ' Same enable rule as cbUseBuiltInEventViewer_CheckedChanged, applied here so the initial
        ' state matches the stored setting.
        If My.Settings.UseBuiltInEventViewer Then
            cbUseBuiltInEventViewer.Checked = True
            cbMonthsOfEvents.Enabled = True
            lblNumberOfMonths.Enabled = True
        Else
            cbMonthsOfEvents.Enabled = False
            lblNumberOfMonths.Enabled = False
        End If

        cbAdjustEventTimestamps.Checked = My.Settings.AdjustEventTimestamps

        ' The label holds the only working copy of the path while the dialog is open; btnOK reads
        ' it back from here.
        lblELEPath.Text = My.Settings.EventLogExplorerPath

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If rbExtractionDirectory.Checked Then
            ' The setting is assigned after the existence check, so on failure the dialog stays
            ' open and the setting keeps its value.
            If Not System.IO.Directory.Exists(tbExtractDir.Text) Then
                MsgBox("The directory you specified for extraction doesn't exist.  It won't work")
                Exit Sub
            End If
            My.Settings.ExtractDir = tbExtractDir.Text
        Else
            My.Settings.ExtractDir = ""
        End If

        ' Set the default EventLogExplorer path if nothing is specified
        Dim strELEPath As String
        ' An empty label falls back to a fixed default path, which is then checked and stored
        ' exactly like a chosen one.
        If Not lblELEPath.Text = "" Then
            strELEPath = lblELEPath.Text
        Else
            strELEPath = "C:\Program Files\Event Log Explorer\elex.exe"
        End If

        ' Specify if EventLogExplorer will be used; the path is kept only once it has passed
        If cbUseEventExplorer.Checked Then
            If Not System.IO.File.Exists(strELEPath) Then
                MsgBox("The path specified to Event Log Explorer is invalid.  It won't work")
                Exit Sub
            Else
                My.Settings.UseEventLogExplorer = True
            End If
        Else
            My.Settings.UseEventLogExplorer = False
        End If
        ' The path is stored even when the option is unchecked, and in that case without an
        ' existence check.
        My.Settings.EventLogExplorerPath = strELEPath


        ' Set the built-in event viewer options
        If cbUseBuiltInEventViewer.Checked Then
            My.Settings.UseBuiltInEventViewer = True
        Else
            My.Settings.UseBuiltInEventViewer = False
        End If
        ' Stored even while the selector is disabled, so the chosen number of months survives
        ' switching the built-in viewer off.
        My.Settings.MonthsOfEventsToCollect = cbMonthsOfEvents.SelectedItem

        My.Settings.AdjustEventTimestamps = cbAdjustEventTimestamps.Checked

        ' Without Save the assignments above last only for the current session.
        My.Settings.Save()
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub rbExtractionDirectory_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbExtractionDirectory.CheckedChanged
        ' Only this radio button's event is handled; choosing the default option unchecks this
        ' one, which disables the box.
        If rbExtractionDirectory.Checked = False Then
            tbExtractDir.Enabled = False
        Else
            tbExtractDir.Enabled = True
        End If
    End Sub

    Private Sub btnChangeELEPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChangeELEPath.Click
        ' Cancelling the file dialog leaves both the path and the warning unchanged.
        If ofdGetFilePath.ShowDialog() = DialogResult.OK Then
            lblELEPath.Text = ofdGetFilePath.FileName
            pbELEPathWarning.Visible = False
        End If
    End Sub

    Private Sub cbUseEventExplorer_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbUseEventExplorer.CheckedChanged
        ' With And, File.Exists runs whether or not the box is ticked; a missing file shows the
        ' warning only when ticked.
        If cbUseEventExplorer.Checked And Not System.IO.File.Exists(lblELEPath.Text) Then
            pbELEPathWarning.Visible = True
        Else
            pbELEPathWarning.Visible = False
        End If
        ' While the box is not ticked, the warning stays hidden.
        If Not cbUseEventExplorer.Checked Then
            pbELEPathWarning.Visible = False
        End If
    End Sub

    Private Sub cbUseBuiltInEventViewer_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbUseBuiltInEventViewer.CheckedChanged
        If cbUseBuiltInEventViewer.Checked Then
            cbMonthsOfEvents.Enabled = True
            lblNumberOfMonths.Enabled = True
        Else
            cbMonthsOfEvents.Enabled = False
            lblNumberOfMonths.Enabled = False
        End If
    End Sub

    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ofdGetFilePath.ShowDialog()
    End Sub

    Private Sub btnChangeStsViewerPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ofdGetFilePath.ShowDialog()
    End Sub

    Private Sub btnRegisterExtensions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRegisterExtensions.Click
        ' Built from the running assembly's directory and name, so the registered command follows
        ' wherever the program runs from.
        Dim ApplicationPath As String = My.Application.Info.DirectoryPath & "\" & My.Application.Info.AssemblyName & ".exe"
        ' CreateSubKey opens the key if it already exists, so registering again overwrites the
        ' command with the current executable path.
        ' Writing under ClassesRoot needs administrator rights; without them the user is told so.
        Try
            Dim SourceKey As RegistryKey = My.Computer.Registry.ClassesRoot.CreateSubKey("Folder\shell\Open as Source (GalmeRix Analyst)\command")
            ' Sets the key's default value. The quotes keep an executable path or folder path
            ' containing spaces as one argument; the shell replaces %1 with the right-clicked
            ' folder.
            SourceKey.SetValue("", """" & ApplicationPath & """" & " /source " & """" & "%1" & """")
            SourceKey.Close()
            Dim TargetKey As RegistryKey = My.Computer.Registry.ClassesRoot.CreateSubKey("Folder\shell\Open as Target (GalmeRix Analyst)\command")
            TargetKey.SetValue("", """" & ApplicationPath & """" & " /target " & """" & "%1" & """")
            TargetKey.Close()
        Catch ex As UnauthorizedAccessException
            ' Only access-denied errors are caught here; the confirmation below is skipped.
            MsgBox(ex.Message)
            Exit Sub
        End Try
        ' Reached only after both keys have been written.
        MsgBox("You can now open a folder in GalmeRix Analyst by right-clicking the folder and selecting 'Open as Source' or 'Open as Target.'")
    End Sub
End Class
