' Lets the user pick the Outlook folders a rule monitors, checks the form when OK is pressed,
' copies every control's value into m_rule, and fills the form's drop-down lists. Both folder
' pickers fill m_synchronizeFolderList and then rebuild lstFolderName from it, one row per entry
' in the dictionary's order. cmdOk_Click later walks the same dictionary and reads lstFolderName
' rows by position, so the two must stay in step. Saving raises AllDone with MsgBoxResult.Ok and
' closes the form unless m_formClosing is already set. The Load* routines supply the list items
' whose text or position the save step stores in the rule.
Option Strict Off
Option Explicit On

Imports AttachmentSavePro.AttachmentSaveProShared
Imports AttachmentSavePro.AttachmentSaveProShared.GlobalShared
Imports Redemption
Imports ElnetoInterfaceEngine.CSIEngine
Imports ElnetoShared
Imports ElnetoShared.CYSUtil
Imports Microsoft.Office.Interop
Imports Microsoft.Win32
Imports VB = Microsoft.VisualBasic

Partial Public Class frmEditRule
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Signature of the AllDone event, which cmdOk_Click raises with m_result (MsgBoxResult.Ok)
    ''' once the rule properties have been written.
    ''' </summary>
    Public Delegate Sub AllDoneEventHandler(ByVal results As MsgBoxResult)

#Region "Control Event Handlers"

    ''' <summary>
    ''' Differs from cmdMultiFolder_Click only in passing False instead of True to
    ''' PickOutlookFolders, in tracking progress in i, and in logging folders that cannot be
    ''' fetched.
    ''' </summary>
    Private Sub cmdSingleFolder_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdSingleFolder.Click
        Dim retval As Boolean
        Dim selectedFolderName As String
        Dim selectedFolderEntryId As String
        Dim selectedFolderStoreId As String
        Dim synchronizeFolder As AttachmentSavePro.AttachmentSaveProShared.COutlookFolder
        Dim mapiDispFolder As Microsoft.Office.Interop.Outlook.MAPIFolder
        Dim msg As String
        Dim friendlyName As String
        Dim extendedProperties As CExtendedMAPIProperties
        Dim i As Integer

        On Error GoTo PROC_ERR
        ' i records how far the handler got, so the error message can name the step (2, 4, 6, 8 or
        ' 10) that failed.
        i = 2
        extendedProperties = New CExtendedMAPIProperties()
        friendlyName = "Select the folder to monitor:"
#Disable Warning BC42016
        ' PickOutlookFolders fills m_synchronizeFolderList, which the loop below reads, and
        ' returns True when the list should be redisplayed; on False the list box and the dirty
        ' flag are left untouched.
        retval = extendedProperties.PickOutlookFolders(m_olApp,
                                                       False,
                                                       m_synchronizeFolderList, friendlyName, "")
#Enable Warning BC42016
        extendedProperties = Nothing

        If retval = True Then
            i = 4
            With lstFolderName
                ' The list is cleared and rebuilt from the whole dictionary, so a row at index n
                ' always describes the nth dictionary entry.
                .ClearItems()
                For Each kvp As KeyValuePair(Of String, CFolder) In m_synchronizeFolderList
                    i = 6
                    selectedFolderName = kvp.Value.Name
                    selectedFolderEntryId = kvp.Value.EntryId
                    selectedFolderStoreId = kvp.Value.StoreId

                    i = 8
                    synchronizeFolder = New AttachmentSavePro.AttachmentSaveProShared.COutlookFolder
                    synchronizeFolder.EntryId = selectedFolderEntryId
                    synchronizeFolder.StoreId = selectedFolderStoreId
                    ' The fetched MAPIFolder itself is dropped a few lines later; the row text is
                    ' taken from synchronizeFolder.FullPathName, not from the picker's Name.
                    mapiDispFolder = synchronizeFolder.FetchOutlookFolder(m_olApp)
                    ' A folder that cannot be fetched is only logged; its row is still added, so
                    ' the row count keeps matching the dictionary count.
                    If mapiDispFolder Is Nothing Then
                        msg = "cmdChooseSingleFolder"
                        WriteToLog(msg, "Warning: Mapifolder is nothing")
                        WriteToLog("cmdChooseSingleFolder", $"EntryId: {selectedFolderEntryId}")
                    End If

                    ' store the folder for synhronization
                    i = 10
                    selectedFolderName = synchronizeFolder.FullPathName
                    mapiDispFolder = Nothing
                    synchronizeFolder = Nothing

                    .AddItem(selectedFolderName)
                Next
                ' Setting m_warningPromptWanted makes cmdOk_Click tell the user that Outlook must
                ' be restarted before the new folders are watched.
                m_warningPromptWanted = True
                SetDirty()
            End With
        End If
        Exit Sub
PROC_ERR:
        msg = "Error occurred at line " & CStr(i) & ".  Reason: " & Err.Description
        YSUtil_MsgBox(msg, , "AttachmentSavePro.ChooseSingleFolderClick")
    End Sub
    Private Sub cmdMultiFolder_Click(eventSender As Object, eventArgs As EventArgs) Handles cmdMultiFolder.Click
        Dim retval As Boolean
        Dim selectedFolderName As String
        Dim selectedFolderEntryId As String
        Dim selectedFolderStoreId As String
        Dim folder As AttachmentSavePro.AttachmentSaveProShared.COutlookFolder
        Dim mapiDispFolder As Microsoft.Office.Interop.Outlook.MAPIFolder
        Dim msg As String
        Dim friendlyName As String
        Dim extendedProperties As CExtendedMAPIProperties

        On Error GoTo PROC_ERR

        extendedProperties = New CExtendedMAPIProperties()

        friendlyName = "Select the folders to monitor:"
#Disable Warning BC42016
        ' True here, False in the single-folder handler; everything else the two handlers do with
        ' the returned list is the same.
        retval = extendedProperties.PickOutlookFolders(m_olApp,
                                                       True,
                        m_synchronizeFolderList, friendlyName, "")
#Enable Warning BC42016
        extendedProperties = Nothing

        If retval = True Then
            With lstFolderName
                .ClearItems()

                ' The same dictionary-to-list rebuild as the single-folder handler, without
                ' logging a folder that cannot be fetched.
                For Each kvp As KeyValuePair(Of String, CFolder) In m_synchronizeFolderList
                    selectedFolderName = kvp.Value.Name
                    selectedFolderEntryId = kvp.Value.EntryId
                    selectedFolderStoreId = kvp.Value.StoreId

                    folder = New AttachmentSavePro.AttachmentSaveProShared.COutlookFolder
                    folder.EntryId = selectedFolderEntryId
                    folder.StoreId = selectedFolderStoreId
                    mapiDispFolder = folder.FetchOutlookFolder(m_olApp)

                    selectedFolderName = folder.FullPathName
                    mapiDispFolder = Nothing
                    folder = Nothing

                    .AddItem(selectedFolderName)
                Next
                m_warningPromptWanted = True
                SetDirty()
            End With

        End If
        Exit Sub
PROC_ERR:
        msg = "Error occurred.  Reason: " & Err.Description
        YSUtil_MsgBox(msg, , "AttachmentSavePro.ChooseMultiFolderClick")
    End Sub

    ''' <summary>
    ''' Checks the form, writes every control value into m_rule, rebuilds its monitored folder list,
    ''' raises AllDone and closes the form. Any check that fails shows a message and exits with the
    ''' rule unchanged; a runtime error after the writes begin leaves the properties already
    ''' assigned with their new values.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOk.Click
        Dim i As Integer
        Dim tempStr As String
        Dim workStr As String
        Dim strRight As String
        Dim msg As String
        Dim response As MsgBoxResult

        Dim synchronizeFolder As AttachmentSavePro.AttachmentSaveProShared.COutlookFolder
        Dim synchronizeFoldersCol As AttachmentSavePro.AttachmentSaveProShared.COutlookFolders

        On Error GoTo PROC_ERR

        ' Filter checks apply only when "Only those which match" is chosen; with "All emails" the
        ' condition controls are saved without being checked.
        If optFilterOnlyThose.Checked Then
            ' At least one of the eight condition boxes must be ticked. The two email-age
            ' conditions take their day counts from drop-downs, so they have no blank-text check
            ' below.
            If chkFilterSubject.Checked = False And chkFilterSender.Checked = False And chkFilterSenderAddress.Checked = False And chkFilterTo.Checked = False And chkFilterFilename.Checked = False And chkFilterAttachmentSize.Checked = False And chkFilterEmailAgeOver.Checked = False And chkFilterEmailAgeUnder.Checked = False Then
                MsgBox("A condition was not selected.  Selecte filter condiction or clear the 'Only those which match' button.", , "Attachment Save Pro")
                Exit Sub
            End If

            ' Each text condition counts as blank when it is empty after Trim, so a value of only
            ' spaces is refused.
            If chkFilterSubject.Checked = True And Trim(txtFilterSubject.Text) = "" Then
                MsgBox("A Subject condition was indicated but there is no Subject text.  Enter the Subject text or clear the 'If Subject Contains' checkbox.", , "Attachment Save Pro")
                Exit Sub
            End If

            If chkFilterSender.Checked = True And Trim(txtFilterSender.Text) = "" Then
                MsgBox("A sender name condition was indicated but there are no ender recipients or text.  Enter the Sender name or clear the 'If Sender Name Contains' checkbox.", , "Attachment Save Pro")
                Exit Sub
            End If

            If chkFilterSenderAddress.Checked = True And Trim(txtFilterSenderAddress.Text) = "" Then
                MsgBox("A sender address condition was indicated but there are no sender recipients or text.  Enter the sender address) or clear the 'If Sender Address Contains' checkbox.", , "Attachment Save Pro")
                Exit Sub
            End If

            If chkFilterTo.Checked = True And Trim(txtFilterTo.Text) = "" Then
                MsgBox("A To Or CC condition was indicated but there are no To Or CC recipients or text.  Enter the To Or CC text or clear the 'If To Or CC Contains' checkbox.", , "Attachment Save Pro")
                Exit Sub
            End If

            If chkFilterFilename.Checked = True And Trim(txtFilterFilename.Text) = "" Then
                MsgBox("A filename condition was indicated but there are no filename or text.  Enter the filename text or clear the 'If Filename Contains' checkbox.", , "Attachment Save Pro")
                Exit Sub
            End If

            If chkFilterAttachmentSize.Checked = True And Trim(txtFilterAttachmentSize.Text) = "" Then
                MsgBox("An attachment size condition was indicated but there are no attachment siaze or text.  Enter the attachment size or clear the 'If Filename Contains' checkbox.", , "Attachment Save Pro")
                Exit Sub
            End If
        End If

        ' Saving a disabled rule needs a Yes. No and Cancel both abandon the save.
        ' m_justDisabledTheRule skips the question when the flag is set.
        If chkEnabled.Checked = False And m_justDisabledTheRule = False Then
            response = MsgBox("You are saving a rule that is disabled.  Are you sure you want to do this?", MsgBoxStyle.YesNoCancel, "Attachment Save Pro")
            If response <> MsgBoxResult.Yes Then
                Return
            End If
        End If

        response = MsgBoxResult.Yes
        tempStr = txtTag.Text
        WriteToLog("cmdOk.Click", $"About to save rule '{tempStr}'")

        ' Rules whose tag carries one of these three markers may be saved with no monitored
        ' folders; any other rule needs at least one. A Nothing dictionary is not checked here.
        If tempStr.Contains("(toolbar button)") Or tempStr.Contains("(options button)") Or tempStr.Contains("Batch Processing Rule") Then
            ' Do nothing
        Else
            If Not m_synchronizeFolderList Is Nothing Then
                If m_synchronizeFolderList.Count = 0 Then
                    response = MsgBox("You are saving a rule that does not monitor any folders.  Choose at least one folder first.", MsgBoxStyle.OkOnly, "Attachment Save Pro")

                    Exit Sub
                End If
            End If
        End If

        tempStr = txtTag.Text
        WriteToLog("cmdOk.Click", $"About to save rule '{tempStr}'")

        If tempStr.Contains("(toolbar button)") Or tempStr.Contains("(options button)") Or tempStr.Contains("Batch Processing Rule") Then
            ' Do nothing
        Else
            ' Repeats the folder check with the extra condition m_rule.RuleId > 2, using the same
            ' markers and message.
            If (Not m_synchronizeFolderList Is Nothing AndAlso m_synchronizeFolderList.Count = 0) And m_rule.RuleId > 2 Then
                response = MsgBox("You are saving a rule that does not monitor any folders.  Choose at least one folder first.", MsgBoxStyle.OkOnly, "Attachment Save Pro")
                Exit Sub
            End If
        End If

        ' Keeps the "(toolbar button)" marker if the user edited it out of the name, e.g. "Quick
        ' Save" becomes "Quick Save (toolbar button)".
        If m_rule.Tag.Contains("(toolbar button)") Then
            If txtTag.Text.Contains("(toolbar button)") Then
            Else
                txtTag.Text = txtTag.Text & " (toolbar button)"
            End If
        End If

        ' New rules and changed folder selections both need Outlook restarted before monitoring
        ' starts.
        If m_warningPromptWanted = True Or m_ruleIsNew Then
            MsgBox("Outlook must be restarted in order to monitor these folders.", , "Attachment Save Pro")
        End If

        ' Save new property setting
        m_rule.Enabled = chkEnabled.Checked
        m_rule.Tag = txtTag.Text
        ' DateCreated is copied back from its text box, while DateModified is stamped with the
        ' current time on every save.
        m_rule.DateCreated = txtDateCreated.Text
        m_rule.DateModified = Now

        ' The all-emails flag comes from the option button, so the condition checkboxes below are
        ' stored even when they are not in effect.
        m_rule.ConditionTypeAllWanted = optFilterAllEmails.Checked

        m_rule.ConditionTypeSubjectWanted = chkFilterSubject.Checked
        m_rule.ConditionSubjectValue = txtFilterSubject.Text
        m_rule.ConditionTypeToWanted = chkFilterTo.Checked
        m_rule.ConditionToValue = txtFilterTo.Text
        m_rule.ConditionTypeSenderAddressWanted = chkFilterSenderAddress.Checked
        m_rule.ConditionSenderAddressValue = txtFilterSenderAddress.Text
        m_rule.ConditionTypeSenderNameWanted = chkFilterSender.Checked
        m_rule.ConditionSenderNameValue = txtFilterSender.Text
        m_rule.ConditionTypeFilenameWanted = chkFilterFilename.Checked
        m_rule.ConditionFilenameValue = txtFilterFilename.Text
        m_rule.ConditionTypeAttachmentSizeWanted = chkFilterAttachmentSize.Checked
        m_rule.ConditionAttachmentSizeQuantifierValue = cboFilterAttachmentSize.Text
        m_rule.ConditionAttachmentSizeValue = txtFilterAttachmentSize.Text

        m_rule.ConditionTypeEmailAgeOverWanted = chkFilterEmailAgeOver.Checked
        m_rule.ConditionEmailAgeOverValue = cboFilterEmailAgeOverDays.Text
        m_rule.ConditionTypeEmailAgeUnderWanted = chkFilterEmailAgeUnder.Checked
        m_rule.ConditionEmailAgeUnderValue = cboFilterEmailAgeUnderDays.Text

        m_rule.SaveOptionsAutomaticRenameWanted = chkSaveOptionsAutomaticRenameWanted.Checked

        ' Environment variables in the root folder are expanded before saving, so the rule stores
        ' a literal path rather than something like %USERPROFILE%.
        workStr = YSUtil_ExpandEnvironmentStrings(txtSaveOptionsRootSaveFolder.Text)

        ' A trailing separator is added unless one is present, e.g. "C:\Saved" becomes "C:\Saved\"
        ' while "C:\Saved\" stays as it is.
        strRight = VB.Right(workStr, 1)
        If strRight = "/" Or strRight = "\" Then
            tempStr = workStr
        Else
            tempStr = workStr & "\"
        End If

        ' A missing folder is offered for creation using prompt strings 267 and 268 from
        ' m_langStrings; answering No still saves the path.
        If My.Computer.FileSystem.DirectoryExists(tempStr) = False Then
            msg = YSUtil_GetHelpForControl(m_langStrings, 267) & tempStr & "?"
            response = MsgBox(msg, vbYesNo, YSUtil_GetHelpForControl(m_langStrings, 268))
            If response = MsgBoxResult.Yes Then
                ' make directory
                YSUtil_MakeFullPath(tempStr)
            End If
        Else
            ' The folder exists, so this recomputes the same trailing-separator path already held
            ' in tempStr.
            strRight = VB.Right(workStr, 1)
            If strRight = "/" Or strRight = "\" Then
                tempStr = workStr
            Else
                tempStr = workStr & "\"
            End If
        End If

        txtSaveOptionsRootSaveFolder.Text = tempStr
        m_rule.SaveOptionsRootSaveFolder = tempStr

        m_rule.SaveOptionsAutomaticRenameWanted = chkSaveOptionsAutomaticRenameWanted.Checked
        m_rule.SaveOptionsMimicWanted = chkSaveOptionsMimicWanted.Checked
        m_rule.SaveOptionsIncludeMailboxNameWanted = chkIncludeMailboxName.Checked
        m_rule.SaveOptionsPromptForSaveLocationWanted = chkSaveOptionsPromptToSaveWanted.Checked
        m_rule.SaveOptionsSaveEmailsWanted = chkSaveOptionsSaveEmailsWanted.Checked
        ' The format is stored as a position in the list from LoadOptionsSaveEmailFormat (0 = .txt
        ' through 5 = .html), so reordering those items changes what saved rules mean.
        m_rule.SaveOptionsEmailFormat = cboSpecificEmailFormats1.SelectedIndex
        m_rule.SaveOptionsSaveAttachmentsWanted = chkSaveOptionsSaveAttachmentsWanted.Checked
        m_rule.SaveOptionsRemoveAttachmentWanted = chkSpecificAttachmentsRemoveAttachmentWanted.Checked
        m_rule.SaveOptionsAddURLWanted = chkSpecificAttachmentsAddURLWanted.Checked
        m_rule.SaveOptionsSaveOLEAttachments = chkSaveOptionsSaveOLEAttachments.Checked
        m_rule.SaveOptionsLinkLocation = cboSpecificAttachmentsLinkLocation.Text
        m_rule.SaveOptionsRetainPaperclipWanted = chkSpecificAttachmentsRetainPaperclipWanted.Checked
        m_rule.SaveOptionsExclusionList = txtSpecificAttachmentsExclusionList.Text
        ' When neither of the first two options is checked, the rule gets READ_WRITE.
        If optReadWriteStatusDontChange.Checked Then
            m_rule.SaveOptionsReadWriteStatus = CRule.ReadWriteStatus.DONT_CHANGE
        ElseIf optReadWriteStatusReadOnly.Checked Then
            m_rule.SaveOptionsReadWriteStatus = CRule.ReadWriteStatus.READ_ONLY
        Else
            m_rule.SaveOptionsReadWriteStatus = CRule.ReadWriteStatus.READ_WRITE
        End If

        m_rule.ActionsCategorySuccessfulWanted = chkActionsCategorySuccessfulWanted.Checked
        m_rule.ActionsCategoriesSuccessful = cboActionsCategoriesSuccessful.Text
        m_rule.ActionsCategoryFailureWanted = chkActionsCategoryFailureWanted.Checked
        m_rule.ActionsCategoriesFailure = cboActionsCategoryFailure.Text

        m_rule.ActionsDeleteWanted = chkActionsDeleteWanted.Checked
        m_rule.ActionsMoveToFolderWanted = chkActionsMoveToFolderWanted.Checked
        m_rule.ActionsMoveToFolderName = txtActionsMoveToFolder.Text
        m_rule.ActionsExecuteProgramWanted = chkActionsExecuteProgramWanted.Checked
        ' Only the chosen kind of program is written: a custom command line, or a built-in command
        ' plus its folder. The other kind's stored values are left as they were, and nothing here
        ' is written when the box is unticked.
        If chkActionsExecuteProgramWanted.Checked Then
            If optActionsExecuteCustom.Checked Then
                m_rule.ActionsExecuteCustomWanted = optActionsExecuteCustom.Checked
                m_rule.ActionsExecuteCustom = txtActionsExecuteCustom.Text
            Else
                m_rule.ActionsExecuteCustomWanted = False
                m_rule.ActionsExecuteBuiltInCommand = cboActionsExecuteBuiltInCommand.Text
                m_rule.ActionsExecuteBuiltInFolder = txtActionsExecuteBuiltInFolder.Text
            End If
        End If
        ' Only the mark-as-read option is tested; any other choice is saved as KEEP_UNREAD.
        If optActionsPostProcessMarkAsRead.Checked = True Then
            m_rule.ActionsPostProcessEmail = CRule.ReadStatus.LEAVE_MARK_AS_READ_ALONE
        Else
            m_rule.ActionsPostProcessEmail = CRule.ReadStatus.KEEP_UNREAD
        End If

        ' Save the folder list
        m_rule.MonitoredFolderList = Nothing
        ' The folder list is rebuilt from scratch rather than merged, so folders removed in the
        ' picker disappear from the rule.
        synchronizeFoldersCol = New AttachmentSavePro.AttachmentSaveProShared.COutlookFolders
        For Each kvp As KeyValuePair(Of String, CFolder) In m_synchronizeFolderList
            synchronizeFolder = New AttachmentSavePro.AttachmentSaveProShared.COutlookFolder
            synchronizeFolder.Name = kvp.Value.Name
            synchronizeFolder.StoreId = kvp.Value.StoreId
            synchronizeFolder.EntryId = kvp.Value.EntryId
            ' i was never assigned in this handler, so it starts at Integer's default of 0 and
            ' indexes list rows in step with the dictionary entries.
            synchronizeFolder.FullPathName = lstFolderName.GetItemText(i, 0)
            synchronizeFoldersCol.Add(synchronizeFolder)
            synchronizeFolder = Nothing
            i = i + 1
        Next
        m_rule.MonitoredFolderList = synchronizeFoldersCol
        ' m_saving stays True while AllDone is handled and the form closes, and is cleared only
        ' after a normal exit.
        m_saving = True

        m_result = MsgBoxResult.Ok
        ' Tidy up
        RaiseEvent AllDone(m_result)
        ' When the save runs while the form is already closing, Close is not called a second time.
        If Not m_formClosing Then
            Me.Close()
        End If
        m_saving = False
        Exit Sub
PROC_ERR:
        ' Any runtime error after the checks ends up here; only a message is shown, and m_result
        ' and AllDone are not touched.
        msg = "Error occurred saving rule.  Reason: " & Err.Description
        YSUtil_MsgBox(msg, MsgBoxResult.Ok, "AttachmentSaveProProp.frmEditRule.Ok")
    End Sub

    ''' <summary>
    ''' Lets the user pick an executable and stores it as the custom command with " %1" appended.
    ''' Cancelling leaves the text box and the dirty flag as they were.
    ''' </summary>
    Private Sub cmdActionsExecuteCustom_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdActionsExecuteCustom.Click
        Dim chosenFile As String
        Dim selection As DialogResult

        chosenFile = ""
        OpenFileDialog1.Multiselect = False
        OpenFileDialog1.InitialDirectory = My.Application.Info.DirectoryPath
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.DefaultExt = ""
        OpenFileDialog1.Title = "Choose a program to execute after saving the emails"
        OpenFileDialog1.Filter = "Executable Files (*.exe)|*.exe|All Files (*.*)|*.*"
        ' CheckFileExists makes the dialog refuse names that do not exist, so a chosen path always
        ' names an existing file at pick time.
        OpenFileDialog1.CheckFileExists = True
        selection = OpenFileDialog1.ShowDialog()
        If selection = Windows.Forms.DialogResult.OK Then
            chosenFile = OpenFileDialog1.FileName
        End If

        If chosenFile <> "" Then
            txtActionsExecuteCustom.Text = chosenFile & " %1"
            SetDirty()
        End If
    End Sub
    ''' <summary>
    ''' Lets the user pick the target folder for the built-in Copy/Move command, starting from the
    ''' last folder chosen here.
    ''' </summary>
    Private Sub cmdActionsExecuteBuiltInFolder_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdActionsExecuteBuiltInFolder.Click
        Dim msg As String
        Dim result As String
        Dim ownerHwnd As Integer
        Dim mruLastSaveAsFolder As String
        Dim ynCancelled As Boolean

        On Error GoTo PROC_ERR

        ' GetSetting reads the remembered folder from the per-user VB program settings and falls
        ' back to the application data folder on first use.
        mruLastSaveAsFolder = GetSetting(YSUtil_GetAppTitle(), "AttachmentSavePro", "SaveMRUExecuteFolder", YSUtil_GetAppDataFolder(False))
        WriteToLog("cmdActionsExecuteBuiltInFolder_Click", $"SaveMRUExecuteFolder: {mruLastSaveAsFolder}")
        ownerHwnd = GetActiveWindow()

        msg = "Choose the folder where Email should be moved/copied to:"
        ynCancelled = True
        ' An empty result means no folder was chosen; the text box and the stored setting then
        ' stay unchanged.
        result = YSUtil_ChooseFolder_Display(ownerHwnd, msg, ynCancelled, mruLastSaveAsFolder)
        If result <> "" Then
            txtActionsExecuteBuiltInFolder.Text = result

            ' If a folder was chosen, SET THE 'mru folder' value for the next time '...' button is used.
            SaveSetting(YSUtil_GetAppTitle(), "AttachmentSavePro", "SaveMRUExecuteFolder", result)
        End If

        Exit Sub
PROC_ERR:
        msg = "Error occurred.  Reason: " & Err.Description
        YSUtil_MsgBox(msg, , "AttachmentSavePro.cmdActionsExecuteBuiltInFolder_Click")
    End Sub

    ''' <summary>
    ''' Only changing this checkbox marks the form dirty here; the saved value itself is read from
    ''' the checkbox in cmdOk_Click.
    ''' </summary>
    Private Sub chkIncludeMailboxName_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkIncludeMailboxName.CheckedChanged
        SetDirty()
    End Sub
#End Region

    ''' <summary>
    ''' Fills the success-category list with "(none)" first and then every Outlook category name,
    ''' selecting "(none)". The rule stores the chosen text, so "(none)" is saved literally when no
    ''' category is picked.
    ''' </summary>
    Private Sub LoadActionsCategoriesSuccessful()
        Dim msg As String
        Dim g As Integer
        Dim categories As Microsoft.Office.Interop.Outlook.Categories
        Dim category As Microsoft.Office.Interop.Outlook.Category
        Dim ns As Microsoft.Office.Interop.Outlook.NameSpace

        On Error GoTo PROC_ERR

        With cboActionsCategoriesSuccessful
            .ClearItems()
            .AddItem("(none)")

            ns = m_olApp.GetNamespace("MAPI")
            categories = ns.Categories
            ' Outlook collections are 1-based, so g runs from 1 to Count, and no category entries
            ' are added when Count is 0.
            For g = 1 To categories.Count
                category = categories(g)
                cboActionsCategoriesSuccessful.AddItem(category.Name)
                category = Nothing
            Next
            ' The selection is reset to "(none)" every time the list is loaded, so any saved
            ' category has to be selected again afterwards.
            cboActionsCategoriesSuccessful.SelectedIndex = 0
            categories = Nothing
            ns = Nothing
        End With
        Exit Sub
PROC_ERR:
        msg = "Error occurred.  Reason: " & Err.Description
        YSUtil_MsgBox(msg, MsgBoxResult.Ok, "AttachmentSavePro.LoadActionCategoriesSuccessful")
    End Sub
    ''' <summary>
    ''' Same as LoadActionsCategoriesSuccessful but for the failure-category list, again with
    ''' "(none)" at index 0.
    ''' </summary>
    Private Sub LoadActionsCategoriesFailure()
        Dim msg As String
        Dim g As Integer
        Dim categories As Microsoft.Office.Interop.Outlook.Categories
        Dim category As Microsoft.Office.Interop.Outlook.Category
        Dim ns As Microsoft.Office.Interop.Outlook.NameSpace

        On Error GoTo PROC_ERR

        With cboActionsCategoryFailure
            .ClearItems()
            .AddItem("(none)")

            ns = m_olApp.GetNamespace("MAPI")
            categories = ns.Categories
            For g = 1 To categories.Count
                category = categories(g)
                cboActionsCategoryFailure.AddItem(category.Name)
                category = Nothing
            Next
            cboActionsCategoryFailure.SelectedIndex = 0
            categories = Nothing
            ns = Nothing
        End With
        Exit Sub
PROC_ERR:
        msg = "Error occurred.  Reason: " & Err.Description
        YSUtil_MsgBox(msg, MsgBoxResult.Ok, "AttachmentSavePro.LoadActionsCategoriesFailure")
    End Sub
    ''' <summary>
    ''' The rule stores the chosen text, so the command is saved as "Copy" or "Move", with "Copy"
    ''' selected by default.
    ''' </summary>
    Private Sub LoadActionsExecuteBuiltInCommand()
        With cboActionsExecuteBuiltInCommand
            ' AddItem data mode lets the C1 list take items through AddItem instead of a bound
            ' data source.
            .DataMode = C1.Win.C1List.DataModeEnum.AddItem
            .ExtendRightColumn = True
            .ClearItems()
            .AddItem("Copy")
            .AddItem("Move")

            ' select default folder
            .SelectedIndex = 0
        End With
    End Sub
    Private Sub LoadOptionsIncludeEmailPosition()
        ' The rule saves the text, "Bottom" or "Top", so these strings are what stored rules
        ' contain.
        With cboSpecificAttachmentsLinkLocation
            .Items.Clear()
            .Items.Add("Bottom")
            .Items.Add("Top")
            .SelectedIndex = 0
        End With
    End Sub
    Private Sub LoadOptionsAttachmentSizePosition()
        ' The chosen text, "Greater" or "Less", is saved as the size quantifier next to the size
        ' typed in txtFilterAttachmentSize.
        With cboFilterAttachmentSize
            .Items.Clear()
            .Items.Add("Greater")
            .Items.Add("Less")
            .SelectedIndex = 0
        End With
    End Sub
    Private Sub LoadOptionsSaveEmailFormat()
        With cboSpecificEmailFormats1
            .Items.Clear()
            .Items.Add(".txt")
            .Items.Add(".rtf")
            .Items.Add(".oft")
            .Items.Add(".msg")
            .Items.Add(".docx")
            .Items.Add(".html")


            ' Index 3 is ".msg", the default format; cmdOk_Click saves this index rather than the
            ' text.
            .SelectedIndex = 3
        End With
    End Sub
    Private Sub LoadOptionsEmailAgeOverDays()
        ' The day counts are stored as the selected text, e.g. "30"; the list is the same as the
        ' under-days list and defaults to "7".
        With cboFilterEmailAgeOverDays
            .Items.Clear()
            .Items.Add("7")
            .Items.Add("14")
            .Items.Add("30")
            .Items.Add("60")
            .Items.Add("90")
            .Items.Add("120")
            .Items.Add("180")
            .Items.Add("365")

            .SelectedIndex = 0
        End With
    End Sub
    Private Sub LoadOptionsEmailAgeUnderDays()
        ' Holds the same day values as the over-days list, also stored as text and defaulting to
        ' "7".
        With cboFilterEmailAgeUnderDays
            .Items.Clear()
            .Items.Add("7")
            .Items.Add("14")
            .Items.Add("30")
            .Items.Add("60")
            .Items.Add("90")
            .Items.Add("120")
            .Items.Add("180")
            .Items.Add("365")

            .SelectedIndex = 0
        End With
    End Sub
End Class
