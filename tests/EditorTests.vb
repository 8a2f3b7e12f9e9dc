Imports NUnit.Framework
Imports AttachmentSaveProProp
Imports AttachmentSavePro.AttachmentSaveProShared

''' <summary>The rule editor loads a rule into its tabs, and OK saves it or refuses.</summary>
<TestFixture>
Public Class EditorTests
    Inherits HostFixture
    ''' <summary>
    ''' Collects each result the editor raises through AllDone, in order; ClearResults renews it
    ''' before every test.
    ''' </summary>
    Private m_results As List(Of MsgBoxResult)

    <SetUp>
    Public Sub ClearResults()
        m_results = New List(Of MsgBoxResult)
    End Sub

    Private Function OpenEditor(rule As CRule, isNew As Boolean) As frmEditRule
        ' Engine, Rule and RuleIsNew are all set before Show, since the tests read the loaded
        ' controls straight after showing.
        Dim editor As New frmEditRule
        editor.Engine = m_host.Engine
        editor.Rule = rule
        editor.RuleIsNew = isNew
        ' Every raise, Ok or Cancel, is appended, so the tests can count raises as well as check
        ' their values.
        AddHandler editor.AllDone, Sub(result) m_results.Add(result)
        editor.Show()
        ' DoEvents processes pending window messages before the test reads the controls.
        Application.DoEvents()
        Return editor
    End Function

    ''' <summary>Ticks the folders whose path ends with one of the names in the folder picker.</summary>
    Private Shared Function PickFolders(ParamArray names() As String) As Func(Of Form, Boolean)
        Return Function(f)
                   ' searchAll True looks through nested containers; (0) takes the first match.
                   Dim list As CheckedListBox = f.Controls.Find("lstFolders", True)(0)
                   For i As Integer = 0 To list.Items.Count - 1
                       For Each name As String In names
                           ' The match is on a backslash-led suffix: "\Inbox" matches "Personal
                           ' Folders\Inbox" but not a folder named "MyInbox".
                           If list.Items(i).ToString().EndsWith("\" & name) Then list.SetItemChecked(i, True)
                       Next
                   Next
                   Return DialogAnswerer.ClickButton(f, "OK")
               End Function
    End Function

    <Test>
    Public Sub ARuleMadeInTheEditorComesBackTheSame()
        ' A new rule that takes all mails; ticking a filter later must switch it away from All.
        Dim rule As New CRule With {.RuleId = 4, .Tag = "Rule 4", .Enabled = True, .ConditionTypeAllWanted = True}
        ' The trailing separator matches the form in which the root folder comes back from the
        ' rule.
        Dim saveFolder As String = IO.Path.Combine(m_home, "Saved") & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(saveFolder)
        Dim editor As frmEditRule = OpenEditor(rule, True)
        Assert.That(editor.txtTag.Text, [Is].EqualTo("Rule 4"))
        ' A new rule opens with OK enabled, unlike the reopened existing rule below.
        Assert.That(editor.cmdOk.Enabled, [Is].True)
        Assert.That(editor.cboActionsCategoriesSuccessful.Items.Count, [Is].GreaterThan(1), "categories from Outlook")

        Using New DialogAnswerer(PickFolders("Inbox", "Invoices"))
            ' The click handlers are private, so they are called by reflection with the editor as
            ' sender; the answerer ticks Inbox and Invoices in the picker this click opens.
            CallPrivate(editor, "cmdMultiFolder_Click", editor, EventArgs.Empty)
        End Using
        Assert.That(editor.lstFolderName.Items.Count, [Is].EqualTo(2))
        editor.txtTag.Text = "Invoices"
        editor.chkFilterSubject.Checked = True
        Assert.That(editor.optFilterOnlyThose.Checked, [Is].True, "a ticked filter switches to 'Only those which match'")
        editor.txtFilterSubject.Text = "invoice"
        editor.chkFilterAttachmentSize.Checked = True
        editor.cboFilterAttachmentSize.Text = "Less"
        editor.txtFilterAttachmentSize.Text = "100"
        ' The browse dialog is expected to start in the stored most-recently-used folder, so
        ' answering OK chooses saveFolder.
        SaveSetting(ElnetoShared.CYSUtil.YSUtil_GetAppTitle(), "AttachmentSavePro", "SaveMRUFolder", saveFolder)
        Using New DialogAnswerer("OK")
            CallPrivate(editor, "cmdSaveOptionsRootSaveFolder_Click", editor, EventArgs.Empty)
        End Using
        editor.chkSaveOptionsAutomaticRenameWanted.Checked = True
        ' Index 0 of the email formats, which the saved rule must carry as SaveOptionsEmailFormat
        ' 0.
        editor.cboSpecificEmailFormats1.SelectedIndex = 0
        editor.chkSaveOptionsSaveEmailsWanted.Checked = True
        editor.optReadWriteStatusReadOnly.Checked = True
        editor.chkActionsCategorySuccessfulWanted.Checked = True
        editor.cboActionsCategoriesSuccessful.Text = "Saved"
        editor.optActionsPostProcessMarkAsUnread.Checked = True
        editor.chkActionsMoveToFolderWanted.Checked = True
        ' Selects the last folder in the move-to picker; the assertions below expect it to be
        ' Archive.
        Dim archive As Func(Of Form, Boolean) = Function(f)
                                                    Dim list As ListBox = f.Controls.Find("lstFolders", True)(0)
                                                    list.SelectedIndex = list.Items.Count - 1
                                                    Return DialogAnswerer.ClickButton(f, "OK")
                                                End Function
        Using New DialogAnswerer(archive)
            CallPrivate(editor, "cmdActionsMoveToFolder_Click", editor, EventArgs.Empty)
        End Using
        Dim rename As Func(Of Form, Boolean) = Function(f)
                                                   CType(f, frmRenameOptions).txtPattern.Text = "%subject% %filename%"
                                                   Return DialogAnswerer.ClickButton(f, "OK")
                                               End Function
        Using New DialogAnswerer(rename)
            CallPrivate(editor, "cmdRenameOptions_Click", editor, EventArgs.Empty)
        End Using
        ' OK copies the controls into the rule and raises AllDone.
        CallPrivate(editor, "cmdOk_Click", editor, EventArgs.Empty)

        ' Empty fails if AllDone never fired; All checks that no raise so far was anything but Ok.
        Assert.That(m_results, [Is].Not.Empty.And.All.EqualTo(MsgBoxResult.Ok))
        Assert.That(rule.Tag, [Is].EqualTo("Invoices"))
        Assert.That(rule.MonitoredFolderList.Count, [Is].EqualTo(2))
        ' Ticking the subject filter cleared the All condition the rule was created with.
        Assert.That(rule.ConditionTypeAllWanted, [Is].False)
        Assert.That(rule.ConditionSubjectValue, [Is].EqualTo("invoice"))
        Assert.That(rule.ConditionAttachmentSizeQuantifierValue, [Is].EqualTo("Less"))
        ' Backslashes in the stored folder are mapped to the local separator before comparing.
        Assert.That(rule.SaveOptionsRootSaveFolder.Replace("\", IO.Path.DirectorySeparatorChar), [Is].EqualTo(saveFolder))
        Assert.That(rule.SaveOptionsEmailFormat, [Is].EqualTo(0))
        Assert.That(rule.SaveOptionsReadWriteStatus, [Is].EqualTo(CRule.ReadWriteStatus.READ_ONLY))
        Assert.That(rule.ActionsCategoriesSuccessful, [Is].EqualTo("Saved"))
        Assert.That(rule.ActionsPostProcessEmail, [Is].EqualTo(CRule.ReadStatus.KEEP_UNREAD))
        Assert.That(rule.ActionsMoveToFolderWanted, [Is].True)
        Assert.That(rule.ActionsMoveToFolderName, Does.EndWith("\Archive"))
        ' The stored EntryID and StoreID are resolved back through Outlook, so this checks the
        ' ids, not only the stored name.
        Assert.That(m_host.OutlookApplication.GetNamespace("MAPI").GetFolderFromID(rule.ActionsMoveToFolderEntryId, rule.ActionsMoveToFolderStoreId).Name, [Is].EqualTo("Archive"))
        Assert.That(rule.SaveOptionsRenamePattern, [Is].EqualTo("%subject% %filename%"))
        Assert.That(rule.ConditionsAsText(), Does.Contain("invoice"))

        ' Reopened as an existing rule, so loading must not leave the editor in a changed state.
        Dim again As frmEditRule = OpenEditor(rule, False)
        Assert.That(again.cmdOk.Enabled, [Is].False, "an existing rule opens clean")
        Assert.That(again.txtTag.Text, [Is].EqualTo("Invoices"))
        Assert.That(again.lstFolderName.Items.Count, [Is].EqualTo(2))
        Assert.That(again.optFilterOnlyThose.Checked And again.chkFilterSubject.Checked And again.chkSaveOptionsAutomaticRenameWanted.Checked, [Is].True)
        Assert.That(again.txtFilterSubject.Text, [Is].EqualTo("invoice"))
        Assert.That(again.cboSpecificEmailFormats1.SelectedIndex, [Is].EqualTo(0))
        Assert.That(again.optReadWriteStatusReadOnly.Checked And again.optActionsPostProcessMarkAsUnread.Checked, [Is].True)
        Assert.That(again.cboActionsCategoriesSuccessful.Text, [Is].EqualTo("Saved"))
        ' Baseline, so the next check counts only the raise caused by closing.
        Dim before As Integer = m_results.Count
        again.Close()
        Assert.That(m_results.Count, [Is].EqualTo(before + 1), "AllDone is raised once")
        Assert.That(m_results.Last(), [Is].EqualTo(MsgBoxResult.Cancel), "closing unchanged raises AllDone(Cancel) without asking")
    End Sub

    <Test>
    Public Sub OkRefusesAnIncompleteRule()
        Dim rule As New CRule With {.RuleId = 5, .Tag = "Rule 5", .Enabled = True, .ConditionTypeAllWanted = True}
        Dim editor As frmEditRule = OpenEditor(rule, True)

        ' With Only those selected and nothing ticked, the first OK is refused; each later step
        ' settles one problem and exposes the next, giving three different messages.
        editor.optFilterOnlyThose.Checked = True
        ' One OK answer per refusal dialog.
        Using answers As New DialogAnswerer("OK", "OK", "OK")
            CallPrivate(editor, "cmdOk_Click", editor, EventArgs.Empty)
            editor.chkFilterSubject.Checked = True
            CallPrivate(editor, "cmdOk_Click", editor, EventArgs.Empty)
            editor.txtFilterSubject.Text = "report"
            CallPrivate(editor, "cmdOk_Click", editor, EventArgs.Empty)
            Assert.That(answers.Seen.Count, [Is].EqualTo(3))
            Assert.That(answers.Seen(0), Does.Contain("A condition was not selected"))
            Assert.That(answers.Seen(1), Does.Contain("no Subject text"))
            Assert.That(answers.Seen(2), Does.Contain("does not monitor any folders"))
        End Using
        ' No AllDone: every refused OK leaves the editor open.
        Assert.That(m_results, [Is].Empty)
        Assert.That(rule.ConditionTypeAllWanted, [Is].True, "nothing is copied into the rule")
    End Sub

    <Test>
    Public Sub ClosingAChangedRuleAsksToSave()
        ' RuleId 0 with the toolbar tag is one of the toolbar rules.
        Dim rule As New CRule With {.RuleId = 0, .Tag = "Save Attachments (toolbar button)", .Enabled = True, .ConditionTypeAllWanted = True}
        Dim editor As frmEditRule = OpenEditor(rule, False)
        Assert.That(editor.txtTag.Enabled, [Is].False, "the toolbar rules keep their names")

        ' One change is enough for closing to prompt.
        editor.chkSaveOptionsSaveEmailsWanted.Checked = True
        Using New DialogAnswerer("Cancel")
            editor.Close()
        End Using
        Assert.That(editor.Visible And m_results.Count = 0, [Is].True, "Cancel in the prompt keeps the editor open and raises no AllDone")
        ' Yes saves the change and lets the close go ahead, which raises AllDone with Ok.
        Using answers As New DialogAnswerer("Yes")
            editor.Close()
            Assert.That(answers.Seen.Single(), Does.Contain("Save changes?"))
        End Using
        Assert.That(m_results.First(), [Is].EqualTo(MsgBoxResult.Ok))
        Assert.That(rule.SaveOptionsSaveEmailsWanted, [Is].True)
    End Sub
End Class
