' Loads one CRule into a tabbed editing dialog, tracks whether the user has changed anything, and
' handles closing. The caller sets Engine, Rule, LangStrings and RuleIsNew before showing the
' form. Load copies each rule field into its control while m_initializing is True, so the change
' events those assignments fire do not count as edits. After that, every change handler calls
' SetDirty, and the enabled state of the OK button becomes the dirty flag. FormClosing reads that
' flag to decide whether to ask about saving, and it always ends by raising AllDone with m_result
' unless the user keeps the dialog open.
Imports AttachmentSavePro.AttachmentSaveProShared
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Outlook

Imports ElnetoShared
Imports ElnetoShared.CYSUtil

Partial Public Class frmEditRule
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Setting the engine also caches its Outlook application in m_olApp, and this setter is the
    ''' only place in this file that fills it. The folder picker in cmdActionsMoveToFolder_Click
    ''' depends on m_olApp, so Engine must be set before that button is used. Assigning Nothing
    ''' raises a NullReferenceException when olApp is read.
    ''' </summary>
    Property Engine As ElnetoInterfaceEngine.IEngineAPI
        Get
            Return m_engine
        End Get
        Set(value As ElnetoInterfaceEngine.IEngineAPI)
            m_engine = value
            m_olApp = m_engine.olApp
        End Set
    End Property

    ''' <summary>
    ''' Load copies this rule's fields into the controls. If it is Nothing when the form loads, Load
    ''' shows a message and returns without filling anything.
    ''' </summary>
    Property Rule As CRule
        Get
            Return m_rule
        End Get
        Set(value As CRule)
            m_rule = value
        End Set
    End Property

    Property LangStrings As Dictionary(Of String, String)
        Get
            Return m_langStrings
        End Get
        Set(value As Dictionary(Of String, String))
            m_langStrings = value
        End Set
    End Property

    ''' <summary>
    ''' Load uses this value as the initial enabled state of OK. A new rule can therefore be saved
    ''' without any edit, while an existing rule needs at least one change first.
    ''' </summary>
    Property RuleIsNew As Boolean
        Get
            Return m_ruleIsNew
        End Get
        Set(value As Boolean)
            m_ruleIsNew = value
        End Set
    End Property

    ''' <summary>
    ''' Load resets this to Cancel. FormClosing passes it out through AllDone.
    ''' </summary>
    Property Result As MsgBoxResult
        Get
            Return m_result
        End Get
        Set(value As MsgBoxResult)
            m_result = value
        End Set
    End Property

    ''' <summary>
    ''' The OK button's Enabled property is the form's only record of unsaved edits. The check on
    ''' m_initializing keeps the change events raised by Load's own assignments from marking the
    ''' rule as changed.
    ''' </summary>
    Private Sub SetDirty()
        If Not m_initializing Then
            cmdOk.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' There are three paths. While m_saving is True, no prompt appears and AllDone gets the
    ''' current m_result. When OK is disabled, nothing has changed, so the result is Cancel.
    ''' Otherwise the user is asked whether to save.
    ''' </summary>
    Private Sub frmEditRule_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        On Error GoTo ErrorHandler

        Dim retval As MsgBoxResult

        If Not m_saving Then
            If cmdOk.Enabled Then
                retval = MsgBox("Save changes?", MsgBoxStyle.YesNoCancel, "Attachment Save Pro")
                ' Answering No discards the edits; control falls through to the AllDone raised
                ' below with Cancel.
                If retval = MsgBoxResult.No Then
                    m_result = MsgBoxResult.Cancel
                Else
                    If retval = MsgBoxResult.Yes Then
                        ' m_formClosing is already True while cmdOk_Click runs. The AllDone below
                        ' then carries whatever m_result that call leaves.
                        m_formClosing = True
                        cmdOk_Click(Me, New System.EventArgs)
                    Else
                        ' Cancel in the prompt keeps the dialog open, so AllDone is not raised.
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
            Else
                ' OK is disabled, so there is nothing to save. The result is forced to Cancel even
                ' if it held another value.
                m_result = MsgBoxResult.Cancel
                RaiseEvent AllDone(m_result)
                Exit Sub
            End If
        End If

        ' Reached after a No or Yes answer, or directly when m_saving is True.
        RaiseEvent AllDone(m_result)

        Exit Sub

ErrorHandler:
        YSUtil_MsgBox("Error occurred.  Reason: " & Err.Description, , "AttachmentSavePro.frmEditRule.FormClosing")
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        ' Close goes through FormClosing, so the Cancel button gets the same save prompt as the
        ' window's close box.
        Me.Close()
    End Sub

    Private Sub frmEditRule_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        On Error GoTo ErrorHandler

        ' Stays True until every control has been filled. While it is True, SetDirty and the
        ' filter checkbox handlers ignore the change events fired by the assignments below.
        m_initializing = True

        Dim monitoredFolderList As COutlookFolders
        Dim monitoredFolder As COutlookFolder
        Dim monitoredFolderListCt As Integer
        Dim i As Integer
        Dim sharedFolder As CFolder
        Dim line As Integer

        ' line records how far Load has got, and the error handler puts it in its message. For
        ' example, a failure while adding monitored folders reports 67.
        line = 4

        YSUtil_SetTheme(Me)

        line = 7

        ' Starts at Cancel, so closing without a successful save reports Cancel to the AllDone
        ' listener.
        m_result = MsgBoxResult.Cancel

        m_saving = False
        m_formClosing = False
        m_warningPromptWanted = False

        line = 14

        If m_rule Is Nothing Then
            MsgBox("No rule selected for editing.", , "Attachment Save Pro")
            Exit Sub
        End If

        line = 18

        ' These fill the combo and option lists before the saved values are written into them
        ' further down.
        LoadActionsCategoriesSuccessful()
        LoadActionsCategoriesFailure()
        LoadActionsExecuteBuiltInCommand()
        LoadOptionsIncludeEmailPosition()
        LoadOptionsAttachmentSizePosition()
        LoadOptionsSaveEmailFormat()
        LoadOptionsEmailAgeOverDays()
        LoadOptionsEmailAgeUnderDays()

        line = 30

        chkEnabled.Checked = m_rule.Enabled

        line = 33

        txtTag.Text = m_rule.Tag
        ' Rules with an id below 3 keep their tag but cannot have it edited.
        If m_rule.RuleId < 3 Then
            txtTag.Enabled = False
        End If

        line = 37

        txtDateCreated.Text = m_rule.DateCreated
        txtDateLastModified.Text = m_rule.DateModified
        txtDateLastUsed.Text = m_rule.DateLastUsed

        line = 43

        With lstFolderName
            .ColumnHeaders = False
            .ExtendRightColumn = True
            .ClearItems()

            line = 53

            ' A tag containing any of these three markers locks the folder tab. The sync
            ' dictionary is still created, but it stays empty, so later code finds a dictionary
            ' rather than Nothing.
            If m_rule.Tag.Contains("(toolbar button)") Or
               m_rule.Tag.Contains("(options button)") Or
               m_rule.Tag.Contains("Batch Processing Rule") Then
                '==========================================================================================
                'This is one of the toolbar/options button rules, or is a batch processing rule, so don't allow the user to
                'change anything on this tab.
                '==========================================================================================
                m_synchronizeFolderList = New Dictionary(Of String, CFolder)
                grpFoldersToMonitor.Enabled = False
            Else
                grpFoldersToMonitor.Enabled = True

                monitoredFolderList = m_rule.MonitoredFolderList
                monitoredFolderListCt = monitoredFolderList.Count

                'Populate the 'sync check list'
                m_synchronizeFolderList = New Dictionary(Of String, CFolder)

                For i = 0 To monitoredFolderListCt - 1
                    monitoredFolder = monitoredFolderList.Item(i)
                    ' The folder's full path is shown when it has one. An empty full path falls
                    ' back to the plain folder name.
                    If monitoredFolder.FullPathName = "" Then
                        .AddItem(monitoredFolder.Name)
                    Else
                        .AddItem(monitoredFolder.FullPathName)
                    End If

                    line = 67

                    'Add this folder to our superset
                    sharedFolder = New CFolder
                    sharedFolder.Name = monitoredFolder.Name
                    sharedFolder.StoreId = monitoredFolder.StoreId
                    sharedFolder.EntryId = monitoredFolder.EntryId
                    m_synchronizeFolderList.Add(sharedFolder.EntryId + ":" + sharedFolder.StoreId, sharedFolder)
                    sharedFolder = Nothing
                    monitoredFolder = Nothing
                Next
            End If
        End With

        line = 79

        ' Exactly one of the two filter scope options ends up checked. The wanted-all flag chooses
        ' which.
        If m_rule.ConditionTypeAllWanted Then
            optFilterOnlyThose.Checked = False
            optFilterAllEmails.Checked = True
        Else
            optFilterAllEmails.Checked = False
            optFilterOnlyThose.Checked = True
        End If

        chkFilterSubject.Checked = m_rule.ConditionTypeSubjectWanted
        txtFilterSubject.Text = m_rule.ConditionSubjectValue

        chkFilterTo.Checked = m_rule.ConditionTypeToWanted
        txtFilterTo.Text = m_rule.ConditionToValue

        chkFilterSenderAddress.Checked = m_rule.ConditionTypeSenderAddressWanted
        txtFilterSenderAddress.Text = m_rule.ConditionSenderAddressValue

        chkFilterSender.Checked = m_rule.ConditionTypeSenderNameWanted
        txtFilterSender.Text = m_rule.ConditionSenderNameValue
        chkFilterFilename.Checked = m_rule.ConditionTypeFilenameWanted
        txtFilterFilename.Text = m_rule.ConditionFilenameValue

        chkFilterAttachmentSize.Checked = m_rule.ConditionTypeAttachmentSizeWanted
        cboFilterAttachmentSize.Text = m_rule.ConditionAttachmentSizeQuantifierValue
        txtFilterAttachmentSize.Text = m_rule.ConditionAttachmentSizeValue

        line = 96

        chkFilterEmailAgeOver.Checked = m_rule.ConditionTypeEmailAgeOverWanted
        cboFilterEmailAgeOverDays.Text = m_rule.ConditionEmailAgeOverValue

        chkFilterEmailAgeUnder.Checked = m_rule.ConditionTypeEmailAgeUnderWanted
        cboFilterEmailAgeUnderDays.Text = m_rule.ConditionEmailAgeUnderValue

        line = 105

        '==================================================================================
        'Save Options tab
        '==================================================================================

        chkSaveOptionsAutomaticRenameWanted.Checked = m_rule.SaveOptionsAutomaticRenameWanted
        txtSaveOptionsRootSaveFolder.Text = m_rule.SaveOptionsRootSaveFolder

        chkSaveOptionsAutomaticRenameWanted.Checked = m_rule.SaveOptionsAutomaticRenameWanted
        chkSaveOptionsMimicWanted.Checked = m_rule.SaveOptionsMimicWanted
        chkIncludeMailboxName.Checked = m_rule.SaveOptionsIncludeMailboxNameWanted
        chkSaveOptionsPromptToSaveWanted.Checked = m_rule.SaveOptionsPromptForSaveLocationWanted

        line = 118

        chkSaveOptionsSaveEmailsWanted.Checked = m_rule.SaveOptionsSaveEmailsWanted
        cboSpecificEmailFormats1.SelectedIndex = m_rule.SaveOptionsEmailFormat

        line = 124

        chkSaveOptionsSaveAttachmentsWanted.Checked = m_rule.SaveOptionsSaveAttachmentsWanted
        chkSpecificAttachmentsRemoveAttachmentWanted.Checked = m_rule.SaveOptionsRemoveAttachmentWanted
        chkSpecificAttachmentsAddURLWanted.Checked = m_rule.SaveOptionsAddURLWanted
        chkSaveOptionsSaveOLEAttachments.Checked = m_rule.SaveOptionsSaveOLEAttachments
        cboSpecificAttachmentsLinkLocation.Text = m_rule.SaveOptionsLinkLocation
        chkSpecificAttachmentsRetainPaperclipWanted.Checked = m_rule.SaveOptionsRetainPaperclipWanted
        txtSpecificAttachmentsExclusionList.Text = m_rule.SaveOptionsExclusionList

        line = 133

        ' DONT_CHANGE and READ_ONLY each select their own option. Any other stored value selects
        ' read/write.
        If m_rule.SaveOptionsReadWriteStatus = CRule.ReadWriteStatus.DONT_CHANGE Then
            optReadWriteStatusReadOnly.Checked = False
            optReadWriteStatusReadWrite.Checked = False
            optReadWriteStatusDontChange.Checked = True
        ElseIf m_rule.SaveOptionsReadWriteStatus = CRule.ReadWriteStatus.READ_ONLY Then
            optReadWriteStatusReadWrite.Checked = False
            optReadWriteStatusDontChange.Checked = False
            optReadWriteStatusReadOnly.Checked = True
        Else
            optReadWriteStatusDontChange.Checked = False
            optReadWriteStatusReadOnly.Checked = False
            optReadWriteStatusReadWrite.Checked = True
        End If

        line = 143

        '==================================================================================
        'Actions tab
        '==================================================================================

        chkActionsCategorySuccessfulWanted.Checked = m_rule.ActionsCategorySuccessfulWanted
        cboActionsCategoriesSuccessful.Text = m_rule.ActionsCategoriesSuccessful

        line = 149

        chkActionsCategoryFailureWanted.Checked = m_rule.ActionsCategoryFailureWanted
        cboActionsCategoryFailure.Text = m_rule.ActionsCategoriesFailure

        line = 154

        chkActionsDeleteWanted.Checked = m_rule.ActionsDeleteWanted
        chkActionsMoveToFolderWanted.Checked = m_rule.ActionsMoveToFolderWanted
        txtActionsMoveToFolder.Text = m_rule.ActionsMoveToFolderName

        line = 159

        chkActionsExecuteProgramWanted.Checked = m_rule.ActionsExecuteProgramWanted

        line = 163

        ' Only the fields for the chosen execute mode are filled. The other mode's controls keep
        ' whatever they held before Load.
        If m_rule.ActionsExecuteCustomWanted Then
            optActionsExecuteBuiltIn.Checked = False
            optActionsExecuteCustom.Checked = True
            txtActionsExecuteCustom.Text = m_rule.ActionsExecuteCustom
        Else
            optActionsExecuteCustom.Checked = False
            optActionsExecuteBuiltIn.Checked = True
            cboActionsExecuteBuiltInCommand.Text = m_rule.ActionsExecuteBuiltInCommand
            txtActionsExecuteBuiltInFolder.Text = m_rule.ActionsExecuteBuiltInFolder
        End If

        line = 177

        ' Only LEAVE_MARK_AS_READ_ALONE selects the mark-as-read option. Every other stored value
        ' shows mark-as-unread.
        If m_rule.ActionsPostProcessEmail = CRule.ReadStatus.LEAVE_MARK_AS_READ_ALONE Then
            optActionsPostProcessMarkAsUnread.Checked = False
            optActionsPostProcessMarkAsRead.Checked = True
        Else
            optActionsPostProcessMarkAsRead.Checked = False
            optActionsPostProcessMarkAsUnread.Checked = True
        End If

        ' Whatever tab was last used, the dialog always opens on the first tab.
        vsIndexTab1.SelectedIndex = 0
        ' OK is set here, before m_initializing is cleared. The dirty handlers fired while filling
        ' the controls left OK untouched.
        cmdOk.Enabled = m_ruleIsNew
        ' Assigning chkEnabled earlier in Load fires its handler, which sets this flag when the
        ' stored rule is disabled. It is cleared here so that only a user's own uncheck leaves it
        ' True.
        m_justDisabledTheRule = False

        m_initializing = False
        line = 191
        Me.TopLevel = True
        Me.Refresh()
        Me.Activate()

        Exit Sub

ErrorHandler:
        ' The message names the last progress marker reached. Load then ends with m_initializing
        ' still at whatever value it had when the error struck.
        YSUtil_MsgBox("Error occurred at line " & line & ". Reason: " & Err.Description, , "AttachmentSaveProProp.frmEditRule.Load")
    End Sub

    Private Sub chkEnabled_CheckedChanged(sender As Object, e As EventArgs) Handles chkEnabled.CheckedChanged
        SetDirty()

        ' The flag follows the checkbox in both directions, so re-checking Enabled clears it
        ' again.
        If Not chkEnabled.Checked Then
            m_justDisabledTheRule = True
        Else
            m_justDisabledTheRule = False
        End If
    End Sub

    Private Sub txtTag_TextChanged(sender As Object, e As EventArgs) Handles txtTag.TextChanged
        SetDirty()
    End Sub

    Private Sub lstFolderName_TextChanged(sender As Object, e As EventArgs) Handles lstFolderName.TextChanged
        SetDirty()

        ' Only edits after Load ask for the warning prompt. The folder entries added while
        ' initializing do not.
        If Not m_initializing Then
            m_warningPromptWanted = True
        End If
    End Sub

    Private Sub optFilterAllEmails_CheckedChanged(sender As Object, e As EventArgs) Handles optFilterAllEmails.CheckedChanged
        SetDirty()
    End Sub

    Private Sub optFilterOnlyThose_CheckedChanged(sender As Object, e As EventArgs) Handles optFilterOnlyThose.CheckedChanged
        SetDirty()
    End Sub

    Private Sub chkFilterSubject_CheckedChanged(sender As Object, e As EventArgs) Handles chkFilterSubject.CheckedChanged
        ' Checking a condition box after load switches the scope to "only those" and moves focus
        ' to the value to match. Unchecking it leaves the scope alone. The sender, to, filename,
        ' size and age handlers below follow the same pattern.
        If Not m_initializing And chkFilterSubject.CheckState = CheckState.Checked Then
            optFilterOnlyThose.Checked = True
            txtFilterSubject.Focus()
        End If
        SetDirty()
    End Sub

    Private Sub txtFilterSubject_TextChanged(sender As Object, e As EventArgs) Handles txtFilterSubject.TextChanged
        SetDirty()
    End Sub

    Private Sub chkFilterSender_CheckedChanged(sender As Object, e As EventArgs) Handles chkFilterSender.CheckedChanged
        If Not m_initializing And chkFilterSender.CheckState = CheckState.Checked Then
            optFilterOnlyThose.Checked = True
            txtFilterSender.Focus()
        End If
        SetDirty()
    End Sub

    Private Sub txtFilterSender_TextChanged(sender As Object, e As EventArgs) Handles txtFilterSender.TextChanged
        SetDirty()
    End Sub

    Private Sub chkFilterSenderAddress_CheckedChanged(sender As Object, e As EventArgs) Handles chkFilterSenderAddress.CheckedChanged
        If Not m_initializing And chkFilterSenderAddress.CheckState = CheckState.Checked Then
            optFilterOnlyThose.Checked = True
            txtFilterSenderAddress.Focus()
        End If
        SetDirty()
    End Sub

    Private Sub txtFilterSenderAddress_TextChanged(sender As Object, e As EventArgs) Handles txtFilterSenderAddress.TextChanged
        SetDirty()
    End Sub

    Private Sub chkFilterTo_CheckedChanged(sender As Object, e As EventArgs) Handles chkFilterTo.CheckedChanged
        If Not m_initializing And chkFilterTo.CheckState = CheckState.Checked Then
            optFilterOnlyThose.Checked = True
            txtFilterTo.Focus()
        End If
        SetDirty()
    End Sub

    Private Sub txtFilterTo_TextChanged(sender As Object, e As EventArgs) Handles txtFilterTo.TextChanged
        SetDirty()
    End Sub

    Private Sub chkFilterFilename_CheckedChanged(sender As Object, e As EventArgs) Handles chkFilterFilename.CheckedChanged
        If Not m_initializing And chkFilterFilename.CheckState = CheckState.Checked Then
            optFilterOnlyThose.Checked = True
            txtFilterFilename.Focus()
        End If
        SetDirty()
    End Sub

    Private Sub txtFilterFilename_TextChanged(sender As Object, e As EventArgs) Handles txtFilterFilename.TextChanged
        SetDirty()
    End Sub

    Private Sub chkFilterAttachmentSize_CheckedChanged(sender As Object, e As EventArgs) Handles chkFilterAttachmentSize.CheckedChanged
        If Not m_initializing And chkFilterAttachmentSize.CheckState = CheckState.Checked Then
            optFilterOnlyThose.Checked = True
            ' The attachment size condition sends focus to the comparison combo rather than to the
            ' size text box.
            cboFilterAttachmentSize.Focus()
        End If
        SetDirty()
    End Sub

    Private Sub cboFilterAttachmentSize_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboFilterAttachmentSize.SelectedIndexChanged
        SetDirty()
    End Sub

    Private Sub txtFilterAttachmentSize_TextChanged(sender As Object, e As EventArgs) Handles txtFilterAttachmentSize.TextChanged
        SetDirty()
    End Sub

    Private Sub chkFilterEmailAgeOver_CheckedChanged(sender As Object, e As EventArgs) Handles chkFilterEmailAgeOver.CheckedChanged
        If Not m_initializing And chkFilterEmailAgeOver.CheckState = CheckState.Checked Then
            optFilterOnlyThose.Checked = True
            ' Both email age conditions send focus to their days combo.
            cboFilterEmailAgeOverDays.Focus()
        End If
        SetDirty()
    End Sub

    Private Sub cboFilterEmailAgeOverDays_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboFilterEmailAgeOverDays.SelectedIndexChanged
        SetDirty()
    End Sub

    Private Sub chkFilterEmailAgeUnder_CheckedChanged(sender As Object, e As EventArgs) Handles chkFilterEmailAgeUnder.CheckedChanged
        If Not m_initializing And chkFilterEmailAgeUnder.CheckState = CheckState.Checked Then
            optFilterOnlyThose.Checked = True
            cboFilterEmailAgeUnderDays.Focus()
        End If
        SetDirty()
    End Sub

    Private Sub cboFilterEmailAgeUnderDays_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboFilterEmailAgeUnderDays.SelectedIndexChanged
        SetDirty()
    End Sub

    Private Sub chkSaveOptionsAutomaticRenameWanted_CheckedChanged(sender As Object, e As EventArgs) Handles chkSaveOptionsAutomaticRenameWanted.CheckedChanged
        SetDirty()
    End Sub

    Private Sub chkSaveOptionsMimicWanted_CheckedChanged(sender As Object, e As EventArgs) Handles chkSaveOptionsMimicWanted.CheckedChanged
        SetDirty()
    End Sub

    Private Sub chkSaveOptionsPromptToSaveWanted_CheckedChanged(sender As Object, e As EventArgs) Handles chkSaveOptionsPromptToSaveWanted.CheckedChanged
        SetDirty()
    End Sub

    Private Sub chkSaveOptionsSaveEmailsWanted_CheckedChanged(sender As Object, e As EventArgs) Handles chkSaveOptionsSaveEmailsWanted.CheckedChanged
        SetDirty()
    End Sub

    Private Sub cboSpecificEmailFormats1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboSpecificEmailFormats1.SelectedIndexChanged
        SetDirty()
    End Sub

    Private Sub cboSpecificEmailFormats2_SelectedIndexChanged(sender As Object, e As EventArgs)
        SetDirty()
    End Sub

    Private Sub chkSaveOptionsSaveAttachmentsWanted_CheckedChanged(sender As Object, e As EventArgs) Handles chkSaveOptionsSaveAttachmentsWanted.CheckedChanged
        SetDirty()
    End Sub

    Private Sub chkSpecificAttachmentsRemoveAttachmentWanted_CheckedChanged(sender As Object, e As EventArgs) Handles chkSpecificAttachmentsRemoveAttachmentWanted.CheckedChanged
        SetDirty()
    End Sub

    Private Sub chkSpecificAttachmentsAddURLWanted_CheckedChanged(sender As Object, e As EventArgs) Handles chkSpecificAttachmentsAddURLWanted.CheckedChanged
        SetDirty()
    End Sub

    Private Sub cboSpecificAttachmentsLinkLocation_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboSpecificAttachmentsLinkLocation.SelectedIndexChanged
        SetDirty()
    End Sub

    Private Sub chkSpecificAttachmentsRetainPaperclipWanted_CheckedChanged(sender As Object, e As EventArgs) Handles chkSpecificAttachmentsRetainPaperclipWanted.CheckedChanged
        SetDirty()
    End Sub

    Private Sub txtSpecificAttachmentsExclusionList_TextChanged(sender As Object, e As EventArgs) Handles txtSpecificAttachmentsExclusionList.TextChanged
        SetDirty()
    End Sub

    Private Sub optReadWriteStatusDontChange_CheckedChanged(sender As Object, e As EventArgs) Handles optReadWriteStatusDontChange.CheckedChanged
        SetDirty()
    End Sub

    Private Sub optReadWriteStatusReadOnly_CheckedChanged(sender As Object, e As EventArgs) Handles optReadWriteStatusReadOnly.CheckedChanged
        SetDirty()
    End Sub

    Private Sub optReadWriteStatusReadWrite_CheckedChanged(sender As Object, e As EventArgs) Handles optReadWriteStatusReadWrite.CheckedChanged
        SetDirty()
    End Sub

    Private Sub chkActionsCategorySuccessfulWanted_CheckedChanged(sender As Object, e As EventArgs) Handles chkActionsCategorySuccessfulWanted.CheckedChanged
        SetDirty()
    End Sub

    Private Sub cboActionsCategoriesSuccessful_TextChanged(sender As Object, e As EventArgs) Handles cboActionsCategoriesSuccessful.TextChanged
        SetDirty()
    End Sub

    Private Sub chkActionsCategoryFailureWanted_CheckedChanged(sender As Object, e As EventArgs) Handles chkActionsCategoryFailureWanted.CheckedChanged
        SetDirty()
    End Sub

    Private Sub cboActionsCategoryFailure_TextChanged(sender As Object, e As EventArgs) Handles cboActionsCategoryFailure.TextChanged
        SetDirty()
    End Sub

    Private Sub chkActionsMarkAsReadWanted_CheckedChanged(sender As Object, e As EventArgs)
        SetDirty()
    End Sub

    Private Sub chkActionsDeleteWanted_CheckedChanged(sender As Object, e As EventArgs) Handles chkActionsDeleteWanted.CheckedChanged
        SetDirty()
    End Sub

    Private Sub chkActionsMoveToFolderWanted_CheckedChanged(sender As Object, e As EventArgs) Handles chkActionsMoveToFolderWanted.CheckedChanged
        SetDirty()
    End Sub

    Private Sub txtActionsMoveToFolder_TextChanged(sender As Object, e As EventArgs) Handles txtActionsMoveToFolder.TextChanged
        SetDirty()
    End Sub

    Private Sub chkActionsExecuteProgramWanted_CheckedChanged(sender As Object, e As EventArgs) Handles chkActionsExecuteProgramWanted.CheckedChanged
        SetDirty()
    End Sub

    Private Sub optActionsExecuteCustom_CheckedChanged(sender As Object, e As EventArgs) Handles optActionsExecuteCustom.CheckedChanged
        SetDirty()
    End Sub

    Private Sub txtActionsExecuteCustom_TextChanged(sender As Object, e As EventArgs) Handles txtActionsExecuteCustom.TextChanged
        SetDirty()
    End Sub

    Private Sub optActionsExecuteBuiltIn_CheckedChanged(sender As Object, e As EventArgs) Handles optActionsExecuteBuiltIn.CheckedChanged
        SetDirty()
    End Sub

    Private Sub cboActionsExecuteBuiltInCommand_TextChanged(sender As Object, e As EventArgs) Handles cboActionsExecuteBuiltInCommand.TextChanged
        SetDirty()
    End Sub

    Private Sub txtActionsExecuteBuiltInFolder_TextChanged(sender As Object, e As EventArgs) Handles txtActionsExecuteBuiltInFolder.TextChanged
        SetDirty()
    End Sub

    Private Sub optActionsPostProcessMarkAsUnread_CheckedChanged(sender As Object, e As EventArgs) Handles optActionsPostProcessMarkAsUnread.CheckedChanged
        SetDirty()
    End Sub

    Private Sub optActionsPostProcessMarkAsRead_CheckedChanged(sender As Object, e As EventArgs) Handles optActionsPostProcessMarkAsRead.CheckedChanged
        SetDirty()
    End Sub

    Private Sub cmdRenameOptions_Click(sender As Object, e As EventArgs) Handles cmdRenameOptions.Click
        Dim form As frmRenameOptions

        ' OK is enabled before the dialog opens, whether or not anything changes there, because no
        ' control on this form reports edits made in the rename options dialog.
        cmdOk.Enabled = True
        form = New frmRenameOptions

        form.Rule = m_rule
        form.LangStrings = m_langStrings
        ' The rename dialog works on the Rule passed to it. Its changes are not copied back into
        ' any control here.
        form.ShowDialog()
        form.Dispose()
    End Sub
    Private Sub cmdSaveOptionsRootSaveFolder_Click(sender As Object, e As EventArgs) Handles cmdSaveOptionsRootSaveFolder.Click

        ' The form is marked dirty as soon as the button is pressed, even if the user then cancels
        ' the folder chooser.
        SetDirty()
        On Error GoTo ErrorHandler

        Dim mru As String
        Dim path As String
        Dim hwnd As Integer

        ' The chooser starts at the last folder picked, read from the per-user VB settings store.
        ' It falls back to the application data folder when nothing has been saved yet.
        mru = GetSetting(YSUtil_GetAppTitle(), "AttachmentSavePro", "SaveMRUFolder", YSUtil_GetAppDataFolder)
        GlobalShared.WriteToLog("cmdSaveFolder", "SaveMRUFolder: " & mru)
        hwnd = GetActiveWindow()
        path = YSUtil_ChooseFolder_Display(hwnd, "Choose the folder where PDFs should be saved:", True, mru)
        ' An empty path means no folder was chosen. In that case the text box and the remembered
        ' folder stay unchanged.
        If path <> "" Then
            txtSaveOptionsRootSaveFolder.Text = path
            SaveSetting(YSUtil_GetAppTitle(), "AttachmentSavePro", "SaveMRUFolder", path)
        End If

        Exit Sub

ErrorHandler:
        YSUtil_MsgBox("Error occurred.  Reason: " & Err.Description, , "AttachmentSavePro.cmdPDFFileOptionsSaveFolder_Click")
    End Sub

    Private Sub cmdActionsMoveToFolder_Click(sender As Object, e As EventArgs) Handles cmdActionsMoveToFolder.Click

        Dim firstNameSpace As [NameSpace]
        Dim selectedFolder As MAPIFolder

        On Error GoTo ErrorHandler

        '******************************************************************
        'Action-taking object: Outlook
        'Object model: Outlook
        'Object: Folder
        'Action: Have user select folder
        '******************************************************************
        firstNameSpace = m_olApp.GetNamespace("MAPI")
        ' PickFolder shows Outlook's folder chooser and returns Nothing if the user cancels.
        ' Nothing is changed in that case.
        selectedFolder = firstNameSpace.PickFolder
        If Not selectedFolder Is Nothing Then
            ' Unlike the other settings, which stay in controls until saved, the folder path and
            ' its entry and store ids are written straight onto m_rule when picked. The text box
            ' only shows the path.
            m_rule.ActionsMoveToFolderName = selectedFolder.FolderPath
            m_rule.ActionsMoveToFolderEntryId = selectedFolder.EntryID
            m_rule.ActionsMoveToFolderStoreId = selectedFolder.StoreID
            txtActionsMoveToFolder.Text = selectedFolder.FolderPath
            SetDirty()
        End If
        selectedFolder = Nothing
        firstNameSpace = Nothing

        Exit Sub

ErrorHandler:
        YSUtil_MsgBox("Error occurred.  Reason: " & Err.Description, , "AttachmentSaveProProp.frmEditRule.cmdActionsMoveToFolder")
    End Sub

End Class
