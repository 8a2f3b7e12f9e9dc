Imports NUnit.Framework
Imports AttachmentSaveProProp
Imports AttachmentSavePro.AttachmentSaveProShared
Imports C1.Win.C1FlexGrid

''' <summary>
''' Through the page's own buttons: the rule grid, the toolbar buttons' rules,
''' and backup/restore of the rules file.
''' </summary>
<TestFixture>
Public Class RuleGridTests
    Inherits HostFixture
    ''' <summary>
    ''' Filled by ShowPage through its ByRef parameter. CloseWindows in HostFixture disposes it
    ''' along with every other open form.
    ''' </summary>
    Private m_window As Form
    Private m_page As UC1

    ''' <summary>
    ''' NUnit runs the base class's StartHost before this, so each test shows the page over a fresh
    ''' scratch home and host.
    ''' </summary>
    <SetUp>
    Public Sub ShowPage()
        m_page = m_host.ShowPage(m_window)
    End Sub

    ''' <summary>
    ''' Reads the rules back from disk into a new CRules, so assertions check what was saved rather
    ''' than what a form holds in memory. The first call on a scratch home also creates the store
    ''' with the three button rules, as RulesTests shows.
    ''' </summary>
    Private Function StoredRules() As CRules
        Dim rules As New CRules
        Assert.That(rules.Load(""), [Is].True)
        Return rules
    End Function

    ''' <summary>
    ''' Last() picks the newest grid form, because an earlier one may still be open, as in the width
    ''' check at the end of the delete test. DoEvents lets the new form finish showing before it is
    ''' looked up.
    ''' </summary>
    Private Function OpenGrid() As frmGridRules
        CallPrivate(m_page, "cmdShowRules_Click", m_page, EventArgs.Empty)
        Application.DoEvents()
        Return Application.OpenForms.OfType(Of frmGridRules)().Last()
    End Function

    ''' <summary>
    ''' Row 0 is the header, so the rules start at row 1. Column 2 holds each rule's tag, so a new
    ''' store gives three entries.
    ''' </summary>
    Private Shared Function Tags(grid As frmGridRules) As List(Of String)
        Dim result As New List(Of String)
        For row As Integer = 1 To grid.grdRules.Rows.Count - 1
            result.Add(grid.grdRules(row, 2))
        Next
        Return result
    End Function

    ''' <summary>Selects grid rows (1 = the first rule) as a user's Ctrl+clicks do.</summary>
    Private Shared Sub SelectRows(grid As frmGridRules, ParamArray rows() As Integer)
        ' Selection is set on the DataGridView inside grdRules. The caller's row 1 is view row 0,
        ' so each index drops by one. The last row given becomes the current cell, as the final
        ' Ctrl+click would.
        Dim view As DataGridView = grid.grdRules.Controls.OfType(Of DataGridView)().First()
        view.ClearSelection()
        view.CurrentCell = view.Rows(rows.Last() - 1).Cells(0)
        For Each row As Integer In rows
            view.Rows(row - 1).Selected = True
        Next
    End Sub

    ''' <summary>
    ''' GetPrivate also finds the field under its WithEvents name with a leading underscore, and it
    ''' returns Nothing once no editor has been opened.
    ''' </summary>
    Private Shared Function Editor(grid As frmGridRules) As frmEditRule
        Return GetPrivate(grid, "m_frmEditRule")
    End Function

    <Test>
    Public Sub TheGridListsAddsAndEditsRules()
        Dim grid As frmGridRules = OpenGrid()
        Assert.That(Tags(grid), [Is].EqualTo({"Save Attachments (toolbar button)", "Save Emails (toolbar button)", "Process Now (options button)"}))
        Assert.That(grid.grdRules(1, 4), [Is].EqualTo("Never"))

        ' With three stored rules, the new rule is named Rule 4. Edit stays disabled until this
        ' editor closes, so the double-click that follows must not replace it.
        CallPrivate(grid, "cmdAdd_Click", grid, EventArgs.Empty)
        Assert.That(grid.cmdEdit.Enabled, [Is].False, "no second edit while the editor is open")
        SelectRows(grid, 2)
        CallPrivate(grid, "grdRules_DoubleClick", grid, EventArgs.Empty)
        Dim added As frmEditRule = Editor(grid)
        Assert.That(added.Rule.Tag, [Is].EqualTo("Rule 4"), "a double-click leaves the open edit alone")
        Assert.That(added.lstFolderName.Items.Count, [Is].EqualTo(1), "a new rule watches the Inbox")
        added.txtTag.Text = "Invoices"
        ' OK puts the rule in grid row 4, after the three button rules. Column 5 lists its
        ' monitored folders, and Edit is enabled again.
        CallPrivate(added, "cmdOk_Click", added, EventArgs.Empty)
        Assert.That(Tags(grid).Last(), [Is].EqualTo("Invoices"))
        Assert.That(grid.grdRules(4, 5), Does.Contain("Inbox"))
        Assert.That(grid.cmdEdit.Enabled, [Is].True)

        ' Double-clicking an existing row opens the editor on that rule, and OK also writes it to
        ' the store under RuleId 4.
        SelectRows(grid, 4)
        CallPrivate(grid, "grdRules_DoubleClick", grid, EventArgs.Empty)
        Dim edited As frmEditRule = Editor(grid)
        Assert.That(edited.txtTag.Text, [Is].EqualTo("Invoices"))
        edited.txtTag.Text = "Invoices and receipts"
        CallPrivate(edited, "cmdOk_Click", edited, EventArgs.Empty)
        Assert.That(Tags(grid).Last(), [Is].EqualTo("Invoices and receipts"))
        Assert.That(StoredRules().Find(4).Tag, [Is].EqualTo("Invoices and receipts"))
    End Sub

    <Test>
    Public Sub DeleteKeepsToolbarRules_CancelPutsTheStoreBack_WidthsAreKept()
        ' A fourth rule that is not a button rule is stored before the grid opens, so the grid
        ' starts with four rows.
        Dim rules As CRules = StoredRules()
        rules.Add(New CRule With {.RuleId = 4, .Tag = "Rule 4", .Enabled = True})
        rules.Save("")
        Dim grid As frmGridRules = OpenGrid()

        ' Rows 1 and 4 are selected. The first answer, Yes, confirms the delete. The second
        ' dialog, Seen(1), names the toolbar button rule, which stays. Only rule 4 goes, and it is
        ' gone from disk at once.
        SelectRows(grid, 1, 4)
        Using answers As New DialogAnswerer("Yes", "OK")
            CallPrivate(grid, "cmdDelete_Click", grid, EventArgs.Empty)
            Assert.That(answers.Seen(1), Does.Contain("toolbar button"))
        End Using
        Assert.That(Tags(grid), [Is].EqualTo({"Save Attachments (toolbar button)", "Save Emails (toolbar button)", "Process Now (options button)"}))
        Assert.That(StoredRules().Count, [Is].EqualTo(3))

        ' The width is changed before Cancel so the test can check that closing keeps it for the
        ' next grid opened, even though Cancel reloads the store as it was at opening.
        grid.grdRules.Cols(2).Width = 171
        CallPrivate(grid, "cmdCancel_Click", grid, EventArgs.Empty)
        Assert.That(StoredRules().Find(4).Tag, [Is].EqualTo("Rule 4"), "Cancel restores the rules as they were on opening")
        Assert.That(OpenGrid().grdRules.Cols(2).Width, [Is].EqualTo(171))
    End Sub

    ''' <summary>Answers the modal rule editor: lets change edit it, then clicks the button.</summary>
    Private Shared Function InEditor(change As Action(Of frmEditRule), button As String) As Func(Of Form, Boolean)
        Return Function(f)
                   change(f)
                   Return DialogAnswerer.ClickButton(f, button)
               End Function
    End Function

    <Test>
    Public Sub TheSaveAttachmentsButtonsRuleIsEditedAndSaved()
        ' The toolbar button's editor opens modally, so the DialogAnswerer fills it in. RuleId 0
        ' is the Save Attachments button rule.
        Using New DialogAnswerer(InEditor(Sub(e) e.txtSpecificAttachmentsExclusionList.Text = "*.png", "OK"))
            CallPrivate(m_page, "cmdEditToolbarButtonSaveAttachments_Click", m_page, EventArgs.Empty)
        End Using
        Assert.That(StoredRules().Find(0).SaveOptionsExclusionList, [Is].EqualTo("*.png"))
    End Sub

    <Test>
    Public Sub TheSaveEmailsButtonsRuleIsLeftAloneOnCancel()
        ' The second answer, No, goes to the dialog that follows Cancel. The stored rule must keep
        ' its tag and email format 3.
        Using New DialogAnswerer(InEditor(Sub(e) e.cboSpecificEmailFormats1.SelectedIndex = 0, "Cancel"), "No")
            CallPrivate(m_page, "cmdEditToolbarButtonSaveEmails_Click", m_page, EventArgs.Empty)
        End Using
        Dim rule As CRule = StoredRules().Find(1)
        Assert.That(rule.Tag, [Is].EqualTo("Save Emails (toolbar button)"))
        Assert.That(rule.SaveOptionsEmailFormat, [Is].EqualTo(3))
    End Sub

    <Test>
    Public Sub BackupThenRestore()
        ' StoredRules is called first so that the store exists before it is backed up.
        Dim backup As String = IO.Path.Combine(m_home, "backup.xml")
        StoredRules()
        Using New DialogAnswerer(DialogAnswerer.FileName(backup))
            CallPrivate(m_page, "cmdBackup_Click", m_page, EventArgs.Empty)
        End Using
        Assert.That(IO.File.Exists(backup), [Is].True)

        ' Rule 2 is removed and saved, so the restore must bring it back, and it reports all three
        ' rules.
        Dim rules As CRules = StoredRules()
        rules.RemoveByRuleId(2)
        rules.Save("")
        Using answers As New DialogAnswerer(DialogAnswerer.FileName(backup), "OK")
            CallPrivate(m_page, "cmdRestore_Click", m_page, EventArgs.Empty)
            Assert.That(answers.Seen.Last(), Does.Contain("Successfully restored 3 rules."))
        End Using
        Assert.That(StoredRules().Find(2).Tag, [Is].EqualTo("Process Now (options button)"))

        ' A backup that is not a rules file makes the restore report a failure, and the store
        ' keeps its three rules.
        IO.File.WriteAllText(backup, "not a rules file")
        Using answers As New DialogAnswerer(DialogAnswerer.FileName(backup), "OK")
            CallPrivate(m_page, "cmdRestore_Click", m_page, EventArgs.Empty)
            Assert.That(answers.Seen.Last(), Does.Contain("Could not restore the rules"))
        End Using
        Assert.That(StoredRules().Count, [Is].EqualTo(3))
    End Sub
End Class
