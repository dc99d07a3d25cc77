' Handles the options dialog's events for the backup folder, the table and background colors, the
' help and information links, and closing the dialog. Each color setting uses two buttons. The
' Select button's BackColor holds the chosen color and the Default button's BackColor holds the
' default. Both buttons store the Select color through PreferencesMgnt in the "Global" section as
' an ARGB integer string, and a BackColorChanged handler copies that color onto a preview label.
' Every handler that writes a preference first returns while the shared isLoading flag is True,
' and every handler sends its exceptions to ErrorListMgnt instead of letting them escape. Settings
' are stored as soon as a control is used, so the OK button only sets the dialog result.
Option Strict On
Option Explicit On
Option Infer On

Imports LibraryGlobal
Imports LibraryHTTP
Imports LibraryOfficeConverter

Partial Public Class AddressBookOptions
    Inherits System.Windows.Forms.Form

    ' Options and Permanent Data

    ' Backup folder
    Private Sub BackupFolderText_TextChanged(sender As System.Object, e As System.EventArgs) Handles BackupFolderText.TextChanged

        ' Runs on every change to the folder text, including the assignment made by
        ' ButtonBackupFolder_Click, so the indicator follows the current text whether it was typed
        ' or picked.
        Try
            ' The indicator is shown only when the image list holds images; otherwise it is
            ' hidden, and the path is not checked.
            If ImageListIcon.Images.Count > 0 Then

                PictureBackupDirConfirm.Visible = True

                ' Directory.Exists returns False for an empty, malformed or inaccessible path as
                ' well as for a missing one, so all of these show image 0; for example, clearing
                ' the text box switches the indicator to image 0.
                If System.IO.Directory.Exists(BackupFolderText.Text) = False Then
                    PictureBackupDirConfirm.Image = ImageListIcon.Images(0) ' "notappliedicon"
                Else
                    PictureBackupDirConfirm.Image = ImageListIcon.Images(1) ' "appliedicon"
                End If

            Else
                PictureBackupDirConfirm.Visible = False
            End If

        Catch ex As Exception
            ' Each error message is the "OptionsDlg- " prefix plus a description, then "|" and the
            ' exception text; every handler below builds its message the same way.
            ErrorListMgnt.AddError("OptionsDlg- " & "changing backup directory value operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub

    Private Sub ButtonBackupFolder_Click(sender As System.Object, e As System.EventArgs) Handles ButtonBackupFolder.Click

        Try
            ' Ignores the click while isLoading is True, so nothing is stored or propagated while
            ' that flag is set.
            If isLoading = True Then Return

            '' DIRECTORY SELECTION

            ' Open dialog to get a folder name
            Dim backupFolderTarget As String = DialogMgnt.DialogFolderSelect(DatabaseBackupFolderLabel.Text, Environment.SpecialFolder.Desktop, Nothing, True, Me.logActivity)
            ' Len returns 0 for both an empty string and Nothing, so a cancelled or empty
            ' selection leaves the text box, the stored preference and the shared objects
            ' unchanged.
            If Len(backupFolderTarget) > 0 Then
                ' Setting the text first raises BackupFolderText_TextChanged, which refreshes the
                ' existence indicator before the value is stored under "BackupFolder" in the
                ' "Backup" section.
                Me.BackupFolderText.Text = backupFolderTarget
                ' App and permanent data
                PreferencesMgnt.SetPreferences("BackupFolder", Me.BackupFolderText.Text, "Backup")
                ' The new folder is also copied into the three shared objects that carry a
                ' backupFolderTarget. Each copy is skipped when its object is Nothing, so one
                ' missing object cannot raise an error that would skip the remaining updates.
                If LanguageMgnt.currentLanguage IsNot Nothing Then LanguageMgnt.currentLanguage.backupFolderTarget = backupFolderTarget
                If PreferencesMgnt.theAppPrefs IsNot Nothing Then PreferencesMgnt.theAppPrefs.backupFolderTarget = backupFolderTarget
                If LogEventManagement.theAppLogs IsNot Nothing Then LogEventManagement.theAppLogs.backupFolderTarget = backupFolderTarget
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("OptionsDlg- " & "setting backup directory operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub

    Private Sub ButtonSelectBackgroundColor_Click(sender As System.Object, e As System.EventArgs) Handles ButtonSelectBackgroundColor.Click

        Try
            ' Same isLoading guard as the other preference writers.
            If isLoading = True Then Return
            'selecting background color

            '' COLOR SELECTION

            'Open dialog to get a color
            DialogMgnt.DialogColorSelection(Me.ButtonSelectBackgroundColor.BackColor, True)
            ' The preference is read from the button's BackColor after the dialog call, so
            ' whatever color the button holds then is what gets stored. ToArgb packs alpha, red,
            ' green and blue into one signed Integer: opaque white &HFFFFFFFF is stored as "-1"
            ' and opaque black as "-16777216".
            PreferencesMgnt.SetPreferences("BackgroundColor", Me.ButtonSelectBackgroundColor.BackColor.ToArgb.ToString, "Global")

        Catch ex As Exception
            ErrorListMgnt.AddError("OptionsDlg- " & "selecting background color operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Restores the default by copying the Default button's BackColor onto the Select button, then
    ''' stores it under the same "BackgroundColor" key the Select handler uses, so both paths write
    ''' the same entry.
    ''' </summary>
    Private Sub ButtonDefaultBackgroundColor_Click(sender As System.Object, e As System.EventArgs) Handles ButtonDefaultBackgroundColor.Click

        Try
            If isLoading = True Then Return
            'initializing background color

            Me.ButtonSelectBackgroundColor.BackColor = Me.ButtonDefaultBackgroundColor.BackColor
            PreferencesMgnt.SetPreferences("BackgroundColor", Me.ButtonSelectBackgroundColor.BackColor.ToArgb.ToString, "Global")

        Catch ex As Exception
            ErrorListMgnt.AddError("OptionsDlg- " & "initializing background color operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Copying the default color onto the Select button raises
    ''' ButtonSelectTableLineColor1_BackColorChanged, which updates the preview label without any
    ''' extra call here.
    ''' </summary>
    Private Sub ButtonDefaultTableLineColor1_Click(sender As System.Object, e As System.EventArgs) Handles ButtonDefaultTableLineColor1.Click

        Try
            If isLoading = True Then Return
            'initializing Table Line color
            Me.ButtonSelectTableLineColor1.BackColor = Me.ButtonDefaultTableLineColor1.BackColor
            ' The key is built by concatenation, so 1 yields "TableLine1Color". The Default
            ' button's color is written here, and it equals the Select button's color after the
            ' assignment above.
            PreferencesMgnt.SetPreferences("TableLine" & 1 & "Color", Me.ButtonDefaultTableLineColor1.BackColor.ToArgb.ToString, "Global")

        Catch ex As Exception
            ErrorListMgnt.AddError("OptionsDlg- " & "initializing Table Line 1 color operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Copies the Select button's color onto the preview label on every change, whether it comes
    ''' from the color dialog or the Default button. There is no isLoading guard, so the preview
    ''' updates even while that flag is set.
    ''' </summary>
    Private Sub ButtonSelectTableLineColor1_BackColorChanged(sender As Object, e As EventArgs) Handles ButtonSelectTableLineColor1.BackColorChanged

        Try
            'changing Table Line
            Me.LabelTableLineColor1.BackColor = Me.ButtonSelectTableLineColor1.BackColor

        Catch ex As Exception
            ErrorListMgnt.AddError("OptionsDlg- " & "changing Table Line 1 backcolor operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub
    Private Sub ButtonSelectTableLineColor1_Click(sender As System.Object, e As System.EventArgs) Handles ButtonSelectTableLineColor1.Click

        Try
            If isLoading = True Then Return
            'selecting Table Line color

            '' COLOR SELECTION
            'Open dialog to get a color
            DialogMgnt.DialogColorSelection(Me.ButtonSelectTableLineColor1.BackColor, True)
            ' The integer string is produced as for the background color; for example, a pure
            ' opaque red &HFFFF0000 is stored as "-65536".
            PreferencesMgnt.SetPreferences("TableLine" & 1 & "Color", Me.ButtonSelectTableLineColor1.BackColor.ToArgb.ToString, "Global")

        Catch ex As Exception
            ErrorListMgnt.AddError("OptionsDlg- " & "selecting Table Line 1 color operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub
    Private Sub ButtonDefaultTableLineColor2_Click(sender As System.Object, e As System.EventArgs) Handles ButtonDefaultTableLineColor2.Click

        Try
            If isLoading = True Then Return
            'initializing Table Line color
            Me.ButtonSelectTableLineColor2.BackColor = Me.ButtonDefaultTableLineColor2.BackColor
            ' The Default button's color is stored, which matches the Select button after the
            ' assignment just above.
            PreferencesMgnt.SetPreferences("TableLine" & 2 & "Color", Me.ButtonDefaultTableLineColor2.BackColor.ToArgb.ToString, "Global")

        Catch ex As Exception
            ErrorListMgnt.AddError("OptionsDlg- " & "initializing Table Line 2 color operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub
    Private Sub ButtonSelectTableLineColor2_BackColorChanged(sender As Object, e As EventArgs) Handles ButtonSelectTableLineColor2.BackColorChanged

        Try
            'changing Table Line
            Me.LabelTableLineColor2.BackColor = Me.ButtonSelectTableLineColor2.BackColor

        Catch ex As Exception
            ErrorListMgnt.AddError("OptionsDlg- " & "changing Table Line 2 backcolor operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub
    Private Sub ButtonSelectTableLineColor2_Click(sender As System.Object, e As System.EventArgs) Handles ButtonSelectTableLineColor2.Click

        Try
            If isLoading = True Then Return
            'selecting Table Line color

            '' COLOR SELECTION
            'Open dialog to get a color
            DialogMgnt.DialogColorSelection(Me.ButtonSelectTableLineColor2.BackColor, True)
            PreferencesMgnt.SetPreferences("TableLine" & 2 & "Color", Me.ButtonSelectTableLineColor2.BackColor.ToArgb.ToString, "Global")

        Catch ex As Exception
            ErrorListMgnt.AddError("OptionsDlg- " & "selecting Table Line 2 color operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Private rows are stored under "TableLinePersonalColor", not under a key containing
    ''' "Private". Anything reading this preference must use that exact spelling.
    ''' </summary>
    Private Sub ButtonDefaultTablePrivateColor_Click(sender As System.Object, e As System.EventArgs) Handles ButtonDefaultTablePrivateColor.Click

        Try
            If isLoading = True Then Return
            'initializing Table Private Line color
            Me.ButtonSelectTablePrivateColor.BackColor = Me.ButtonDefaultTablePrivateColor.BackColor
            ' Written from the Select button after it received the default color, so the Select
            ' and Default handlers store identical values for the same choice.
            PreferencesMgnt.SetPreferences("TableLinePersonalColor", Me.ButtonSelectTablePrivateColor.BackColor.ToArgb.ToString, "Global")

        Catch ex As Exception
            ErrorListMgnt.AddError("OptionsDlg- " & "initializing Table Private Line color operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Keeps the private-row preview label in step with its Select button.
    ''' </summary>
    Private Sub ButtonSelectTablePrivateColor_BackColorChanged(sender As Object, e As EventArgs) Handles ButtonSelectTablePrivateColor.BackColorChanged

        Try
            'changing Table Private Line
            Me.LabelTablePrivateColor.BackColor = Me.ButtonSelectTablePrivateColor.BackColor

        Catch ex As Exception
            ErrorListMgnt.AddError("OptionsDlg- " & "changing Table private Line backcolor operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Private row selection stores the button's color under "TableLinePersonalColor", matching the
    ''' Default handler's key.
    ''' </summary>
    Private Sub ButtonSelectTablePrivateColor_Click(sender As System.Object, e As System.EventArgs) Handles ButtonSelectTablePrivateColor.Click

        Try
            If isLoading = True Then Return
            'selecting Table Private Line color

            '' COLOR SELECTION
            'Open dialog to get a color
            DialogMgnt.DialogColorSelection(Me.ButtonSelectTablePrivateColor.BackColor, True)
            PreferencesMgnt.SetPreferences("TableLinePersonalColor", Me.ButtonSelectTablePrivateColor.BackColor.ToArgb.ToString, "Global")

        Catch ex As Exception
            ErrorListMgnt.AddError("OptionsDlg- " & "selecting Table Private Line color operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Reminder rows use the key "TableLineReminderColor" in both their Default and Select
    ''' handlers.
    ''' </summary>
    Private Sub ButtonDefaultTableRemindColor_Click(sender As System.Object, e As System.EventArgs) Handles ButtonDefaultTableRemindColor.Click

        Try
            If isLoading = True Then Return
            'initializing Table Remind Line color
            Me.ButtonSelectTableRemindColor.BackColor = Me.ButtonDefaultTableRemindColor.BackColor
            PreferencesMgnt.SetPreferences("TableLineReminderColor", Me.ButtonSelectTableRemindColor.BackColor.ToArgb.ToString, "Global")

        Catch ex As Exception
            ErrorListMgnt.AddError("OptionsDlg- " & "initializing Table Remind Line color operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Keeps the reminder-row preview label in step with its Select button.
    ''' </summary>
    Private Sub ButtonSelectTableRemindColor_BackColorChanged(sender As Object, e As EventArgs) Handles ButtonSelectTableRemindColor.BackColorChanged

        Try
            'changing Table Remind Line
            Me.LabelTableRemindColor.BackColor = Me.ButtonSelectTableRemindColor.BackColor

        Catch ex As Exception
            ErrorListMgnt.AddError("OptionsDlg- " & "changing Table remind Line backcolor operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Reminder row selection writes the same "TableLineReminderColor" entry its Default handler
    ''' writes.
    ''' </summary>
    Private Sub ButtonSelectTableRemindColor_Click(sender As System.Object, e As System.EventArgs) Handles ButtonSelectTableRemindColor.Click

        Try
            If isLoading = True Then Return
            'selecting Table Remind Line color

            '' COLOR SELECTION
            'Open dialog to get a color
            DialogMgnt.DialogColorSelection(Me.ButtonSelectTableRemindColor.BackColor, True)
            PreferencesMgnt.SetPreferences("TableLineReminderColor", Me.ButtonSelectTableRemindColor.BackColor.ToArgb.ToString, "Global")

        Catch ex As Exception
            ErrorListMgnt.AddError("OptionsDlg- " & "selecting Table Remind Line color operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Rows that are both reminder and private have their own color under
    ''' "TableLineReminderPersonalColor", separate from the reminder and private keys.
    ''' </summary>
    Private Sub ButtonDefaultTableRemindPrivateColor_Click(sender As System.Object, e As System.EventArgs) Handles ButtonDefaultTableRemindPrivateColor.Click

        Try
            If isLoading = True Then Return
            'initializing Table Remind and Private Line color
            Me.ButtonSelectTableRemindPrivateColor.BackColor = Me.ButtonDefaultTableRemindPrivateColor.BackColor
            PreferencesMgnt.SetPreferences("TableLineReminderPersonalColor", Me.ButtonSelectTableRemindPrivateColor.BackColor.ToArgb.ToString, "Global")

        Catch ex As Exception
            ErrorListMgnt.AddError("OptionsDlg- " & "initializing Table Remind and Private Line color operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Keeps the combined reminder-and-private preview label in step with its Select button.
    ''' </summary>
    Private Sub ButtonSelectTableRemindPrivateColor_BackColorChanged(sender As Object, e As EventArgs) Handles ButtonSelectTableRemindPrivateColor.BackColorChanged

        Try
            ' changing Table Remind and Private Line
            Me.LabelTableRemindPrivateColor.BackColor = Me.ButtonSelectTableRemindPrivateColor.BackColor

        Catch ex As Exception
            ErrorListMgnt.AddError("OptionsDlg- " & "changing Table remind private Line backcolor operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Combined row selection writes the "TableLineReminderPersonalColor" entry.
    ''' </summary>
    Private Sub ButtonSelectTableRemindPrivateColor_Click(sender As System.Object, e As System.EventArgs) Handles ButtonSelectTableRemindPrivateColor.Click

        Try
            If isLoading = True Then Return
            'selecting Table Remind and Private Line color

            '' COLOR SELECTION
            'Open dialog to get a color
            DialogMgnt.DialogColorSelection(Me.ButtonSelectTableRemindPrivateColor.BackColor, True)
            PreferencesMgnt.SetPreferences("TableLineReminderPersonalColor", Me.ButtonSelectTableRemindPrivateColor.BackColor.ToArgb.ToString, "Global")

        Catch ex As Exception
            ErrorListMgnt.AddError("OptionsDlg- " & "selecting Table Remind and Private Line color operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub
    ''' <summary>
    ''' The text color default goes through the same copy-then-store steps, with the key
    ''' "TableLineTextColor".
    ''' </summary>
    Private Sub ButtonDefaultTableTextColor_Click(sender As System.Object, e As System.EventArgs) Handles ButtonDefaultTableTextColor.Click

        Try
            If isLoading = True Then Return
            'initializing Table text color
            Me.ButtonSelectTableTextColor.BackColor = Me.ButtonDefaultTableTextColor.BackColor
            PreferencesMgnt.SetPreferences("TableLineTextColor", Me.ButtonSelectTableTextColor.BackColor.ToArgb.ToString, "Global")

        Catch ex As Exception
            ErrorListMgnt.AddError("OptionsDlg- " & "initializing Table text color operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub
    ''' <summary>
    ''' The text color is not a row background: it is applied as ForeColor to all five preview
    ''' labels, so each sample shows its row color together with the chosen text color.
    ''' </summary>
    Private Sub ButtonSelectTableTextColor_BackColorChanged(sender As Object, e As EventArgs) Handles ButtonSelectTableTextColor.BackColorChanged

        Try
            'changing  text color
            Me.LabelTableLineColor1.ForeColor = Me.ButtonSelectTableTextColor.BackColor
            Me.LabelTableLineColor2.ForeColor = Me.ButtonSelectTableTextColor.BackColor
            Me.LabelTablePrivateColor.ForeColor = Me.ButtonSelectTableTextColor.BackColor
            Me.LabelTableRemindColor.ForeColor = Me.ButtonSelectTableTextColor.BackColor
            Me.LabelTableRemindPrivateColor.ForeColor = Me.ButtonSelectTableTextColor.BackColor

        Catch ex As Exception
            ErrorListMgnt.AddError("OptionsDlg- " & "changing Table text color operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Text color selection stores the button's color under "TableLineTextColor". The resulting
    ''' BackColorChanged event recolors the text of all five previews.
    ''' </summary>
    Private Sub ButtonSelectTableTextColor_Click(sender As System.Object, e As System.EventArgs) Handles ButtonSelectTableTextColor.Click

        Try
            If isLoading = True Then Return
            'selecting Table text color

            '' COLOR SELECTION
            'Open dialog to get a color
            DialogMgnt.DialogColorSelection(Me.ButtonSelectTableTextColor.BackColor, True)
            PreferencesMgnt.SetPreferences("TableLineTextColor", Me.ButtonSelectTableTextColor.BackColor.ToArgb.ToString, "Global")

        Catch ex As Exception
            ErrorListMgnt.AddError("OptionsDlg- " & "selecting Table text color operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the server administration window only when HttpServerMod.WebServer is not Nothing.
    ''' Otherwise it writes a message through logIt and shows no window.
    ''' </summary>
    Private Sub ButtonConfHTTP_Click(sender As System.Object, e As System.EventArgs) Handles ButtonConfHTTP.Click

        Try
            If HttpServerMod.WebServer Is Nothing Then
                logIt("Unable to display HTTP configuration. Server is not allocated.")
            Else
                ' The server's administration window; its own button shows the HTTP configuration.
                Using theServerAdmin As New talvaVo.ContactServerAdmin(logActivity)
                    ' ShowDialog(Me) makes this form the owner and blocks until the admin window
                    ' closes; the Using block then disposes it, even if ShowDialog throws.
                    theServerAdmin.ShowDialog(Me)
                End Using
            End If

        Catch ex As Exception
            ErrorListMgnt.AddError("OptionsDlg- " & "opening HTTP configuration dialog operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Shows the about window; any failure is logged and the options dialog stays open.
    ''' </summary>
    Private Sub LinkAbout_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkAbout.LinkClicked

        Try
            'about
            AddressBookGeneric.DisplayAbout()

        Catch ex As Exception
            ErrorListMgnt.AddError("OptionsDlg- " & "displaying about window operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Like the blog and Youtube links, this handler passes True as the first flag to AddError,
    ''' unlike the other handlers in this class.
    ''' </summary>
    Private Sub LinkWebSite_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkWebSite.LinkClicked

        Try
            'web page
            AddressBookGeneric.DisplayHelp()

        Catch ex As Exception
            ErrorListMgnt.AddError("OptionsDlg- " & "opening main web page operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Opens the blog page through AppMgnt; errors are reported with the same flags as the website
    ''' link.
    ''' </summary>
    Private Sub LinkBlog_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkBlog.LinkClicked

        Try
            'web page
            AppMgnt.DisplayBlog()

        Catch ex As Exception
            ErrorListMgnt.AddError("OptionsDlg- " & "opening blog page operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Opens the Youtube page through AppMgnt; errors are reported with the same flags as the
    ''' website link.
    ''' </summary>
    Private Sub LinkYoutube_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkYoutube.LinkClicked

        Try
            'web page
            AppMgnt.DisplayYoutube()

        Catch ex As Exception
            ErrorListMgnt.AddError("OptionsDlg- " & "opening Youtube page operation failed." & "|" & ex.Message, True, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Passes this form's logActivity on to the release check.
    ''' </summary>
    Private Sub ButtonCheckRelease_Click(sender As System.Object, e As System.EventArgs) Handles ButtonCheckRelease.Click

        Try
            ' checking release
            AddressBookGeneric.DisplayCheckRelease(Me.logActivity)

        Catch ex As Exception
            ErrorListMgnt.AddError("OptionsDlg- " & "checking release web page operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Marks the form busy with the button's caption in the status label before the system queries.
    ''' The Finally block clears the busy state whether the queries and the dialog complete or
    ''' throw.
    ''' </summary>
    Private Sub ButtonSystemInfo_Click(sender As System.Object, e As System.EventArgs) Handles ButtonSystemInfo.Click

        Try
            ' display system information
            BusyMgnt.Busy(Me.StatusInfoLabel, Me.ButtonSystemInfo.Text, False, Nothing)
            ' The message joins the system, main board and processor text in that order, separated
            ' by newlines, and uses the form's Name as the dialog title.
            DialogMgnt.DialogMessageLong(AppMgnt.GetSystemInformation() & ControlChars.NewLine & AppMgnt.GetSystemMainBoardCard() & ControlChars.NewLine & AppMgnt.GetSystemProcessor(), Me.Name, DialogMgnt.DialogTypes.Information, False)

        Catch ex As Exception
            ErrorListMgnt.AddError("OptionsDlg- " & "display system information operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        Finally
            BusyMgnt.NotBusy(False, False)
        End Try

    End Sub
    Private Sub ButtonHelp_Click(sender As System.Object, e As System.EventArgs) Handles ButtonHelp.Click

        Try
            ' A Tag of Nothing means no help topic was assigned. The button then disables itself
            ' so it cannot be clicked again, and nothing is opened.
            If Me.ButtonHelp.Tag Is Nothing Then
                Me.ButtonHelp.Enabled = False
                Return
            End If

            'Displays the specified help topic.
            AppMgnt.OpenWithDefaultHandler(Me.ButtonHelp.Tag.ToString)

        Catch ex As Exception
            ErrorListMgnt.AddError("OptionsDlg- " & "accessing to help window operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Setting DialogResult on a form shown with ShowDialog closes it and returns OK to the caller.
    ''' Nothing is saved here, because each control's handler already stored its value when it was
    ''' used.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        Try
            ' return ok
            Me.DialogResult = System.Windows.Forms.DialogResult.OK

        Catch ex As Exception
            ErrorListMgnt.AddError("OptionsDlg- " & "Ok window dialog operation failed." & "|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
        End Try

    End Sub

End Class
