Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Input
Imports ElnetoInterfaceEngine
Imports System.Windows.Forms
Imports System.Drawing
Imports System
Imports System.Collections.Generic
Imports ElnetoShared.CYSUtil
Imports System.IO

Imports AttachmentSavePro.AttachmentSaveProShared
Imports AttachmentSavePro.AttachmentSaveProShared.AttachmentSaveRoutines
Imports AttachmentSavePro.AttachmentSaveProShared.GlobalShared
Imports AttachmentSavePro.AttachmentSaveProShared.clsImage
Imports AttachmentSavePro.AttachmentSaveProShared.CTextStream
Imports AttachmentSavePro.AttachmentSaveProShared.XMLUtils

Public Class frmGridRules
    ''' <summary>
    ''' Column order is fixed. Copy Add, Edit and Delete read the id from the m_colRuleId column of
    ''' the selected row.
    ''' </summary>
    Private Const m_colRuleId As Integer = 0
    Private Const m_colEnabled As Integer = 1
    Private Const m_colTag As Integer = 2
    Private Const m_colDateCreated As Integer = 3
    Private Const m_colDateLastUsed As Integer = 4
    Private Const m_colFolderName As Integer = 5
    Private Const m_colConditions As Integer = 6
    Private Const m_colActions As Integer = 7
    Private Const m_colFirst As Integer = m_colRuleId
    Private Const m_colLast As Integer = m_colActions

    ''' <summary>
    ''' m_rules is reloaded from the rules file on every FillGrid. Any change to it must be saved
    ''' first, or the reload drops it.
    ''' </summary>
    Private m_engine As IEngineAPI
    Private m_langStrings As Dictionary(Of String, String)
    Private m_olApp As Microsoft.Office.Interop.Outlook.Application
    Private m_rules As CRules
    Private m_rule As CRule
    Private m_copyAddRule As CRule
    Private m_rdoSession As Redemption.RDOSession

    Private WithEvents m_frmEditRule As frmEditRule

    Private m_scrollToRow As Integer
    Private m_addingNewRule As Boolean

    Public Property Engine As IEngineAPI
        Get
            Return m_engine
        End Get

        Set(value As IEngineAPI)
            ' Setting Engine also caches its Outlook application. Set it before Add is clicked,
            ' because Add uses m_olApp to look up the default Inbox folder.
            m_engine = value
            m_olApp = m_engine.olApp
        End Set
    End Property
    Public Property LangStrings() As Dictionary(Of String, String)
        Get
            Return m_langStrings
        End Get

        Set(value As Dictionary(Of String, String))
            m_langStrings = value
        End Set
    End Property
    ''' <summary>
    ''' OK and Cancel both end in Me.Close, so the widths are saved however the form is left. Each
    ''' key must match the GetSetting key in InitializeGrid. Rule Id is not saved; it is always
    ''' reset to 30.
    ''' </summary>
    Private Sub frmGridRules_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        SaveSetting(YSUtil_GetAppTitle(), "AttachmentSavePro", "WidthGridRulesEnabled", grdRules.Cols(m_colEnabled).Width)
        SaveSetting(YSUtil_GetAppTitle(), "AttachmentSavePro", "WidthGridRulesTag", grdRules.Cols(m_colTag).Width)
        SaveSetting(YSUtil_GetAppTitle(), "AttachmentSavePro", "WidthGridRulesDateCreated", grdRules.Cols(m_colDateCreated).Width)
        SaveSetting(YSUtil_GetAppTitle(), "AttachmentSavePro", "WidthGridRulesDateLastUsed", grdRules.Cols(m_colDateLastUsed).Width)
        SaveSetting(YSUtil_GetAppTitle(), "AttachmentSavePro", "WidthGridRulesFolderName", grdRules.Cols(m_colFolderName).Width)
        SaveSetting(YSUtil_GetAppTitle(), "AttachmentSavePro", "WidthGridRulesConditions", grdRules.Cols(m_colConditions).Width)
        SaveSetting(YSUtil_GetAppTitle(), "AttachmentSavePro", "WidthGridRulesActions", grdRules.Cols(m_colActions).Width)
    End Sub
    Private Sub cmdOk_Click(sender As System.Object, e As System.EventArgs) Handles cmdOk.Click
        Me.Close()
    End Sub
    Private Sub cmdCancel_Click(sender As System.Object, e As System.EventArgs) Handles cmdCancel.Click

        On Error GoTo ErrorHandler

        Dim currentRulesPath As String
        Dim backupRulesPath As String

        Dim lineNumber As Integer = 2

        ' The restore only runs while OK is enabled.
        If cmdOk.Enabled = True Then
            '  ' Save was disabled in OK button control, restore
            lineNumber = 4
            currentRulesPath = AttachmentSavePro.AttachmentSaveProShared.CRules.FetchRulesLocation()

            ' This must build the same name as frmGridRules_Load, which uses today's date in
            ' yyyy-MM-dd form. Cancel only finds the copy made on opening if both steps produce
            ' the same name.
            backupRulesPath = "Attachment Save Pro Rules Backup - " & DateAndTime.Today.ToString("yyyy-MM-dd") & ".xml"

            backupRulesPath = YSUtil_GetAppDataFolder() & backupRulesPath

            lineNumber = 6
            If File.Exists(currentRulesPath) Then
                lineNumber = 8
                ' Overwrite is on, so the rules file goes back to the copy taken when the form
                ' opened. Adds, edits and deletes saved since then are lost.
                File.Copy(backupRulesPath, currentRulesPath, True)  ' Should be True meaning overwrite if file exists
            Else
                ' Rules file was NOT previously created, on save/backup no AttachmentSaveProRules.xml
                lineNumber = 10
                File.Delete(currentRulesPath)
            End If
        End If
        Me.Close()

        Exit Sub

ErrorHandler: '
        YSUtil_MsgBox("Error occurred at line " & lineNumber & ".  Reason: " & Err.Description, MsgBoxResult.Ok, "AttachmentSavePro.frmGridRules.Load")
        Exit Sub
    End Sub
    Private Sub frmGridRules_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        On Error GoTo ErrorHandler

        Dim currentRulesPath As String
        Dim backupRulesPath As String

        Dim lineNumber As Integer = 2
        YSUtil_SetTheme(Me)

        InitializeGrid()
        '  Configure the columns shown in the grid

        FillGrid()

        '  populate the grid with existing rules, beginning with the search rule if it is to be displayed
        ' Backup Current rules
        lineNumber = 4

        ' The backup is taken after the grid is filled, from the file as it stands on opening. If
        ' no rules file exists yet, no backup is made.
        currentRulesPath = AttachmentSavePro.AttachmentSaveProShared.CRules.FetchRulesLocation()
        If File.Exists(currentRulesPath) Then
            lineNumber = 6
            backupRulesPath = "Attachment Save Pro Rules Backup - " & DateAndTime.Today.ToString("yyyy-MM-dd") & ".xml"

            backupRulesPath = YSUtil_GetAppDataFolder() & backupRulesPath
            lineNumber = 8
            ' Overwrite means there is one backup per day. Opening the form again the same day
            ' replaces it with the current file.
            File.Copy(currentRulesPath, backupRulesPath, True)  ' True overrites if file exists
        End If

        Exit Sub

ErrorHandler: '
        YSUtil_MsgBox("Error occurred at line " & lineNumber & ".  Reason: " & Err.Description, MsgBoxResult.Ok, "AttachmentSavePro.frmGridRules.Load")
        Exit Sub

    End Sub
    Private Sub InitializeGrid()

        On Error GoTo ErrorHandler

        ' Clears the user data, sets eight columns (m_colLast + 1) and leaves only the header row.
        ' FillGrid then sizes the rows to the rule count.
        grdRules.Clear(ClearFlags.UserData)
        grdRules.Cols.Count = m_colLast + 1

        '  Set dimensions and captions
        grdRules.Rows.Count = 1
        grdRules.Rows.Fixed = 1

        grdRules.Cols(m_colRuleId).Caption = "Rule Id"
        grdRules.Cols(m_colRuleId).Name = "RuleId"
        grdRules.Cols(m_colRuleId).Visible = True
        grdRules.Cols(m_colRuleId).DataType = GetType(Integer)
        grdRules.Cols(m_colRuleId).Width = 30
        grdRules.Cols(m_colRuleId).AllowEditing = False

        grdRules.Cols(m_colEnabled).Caption = "Enabled"
        grdRules.Cols(m_colEnabled).Name = "Enabled"
        grdRules.Cols(m_colEnabled).Visible = True
        grdRules.Cols(m_colEnabled).DataType = GetType(Boolean)
        ' Saved widths come back as strings from GetSetting. The number given is the width used
        ' before any width has been saved.
        grdRules.Cols(m_colEnabled).Width = CInt(GetSetting(YSUtil_GetAppTitle(), "AttachmentSavePro", "WidthGridRulesEnabled", 50))
        grdRules.Cols(m_colEnabled).AllowEditing = False

        grdRules.Cols(m_colTag).Caption = "Name/Description"
        grdRules.Cols(m_colTag).Name = "Tag"
        grdRules.Cols(m_colTag).Visible = True
        grdRules.Cols(m_colTag).DataType = GetType(String)
        grdRules.Cols(m_colTag).Width = CInt(GetSetting(YSUtil_GetAppTitle(), "AttachmentSavePro", "WidthGridRulesTag", 100))
        grdRules.Cols(m_colTag).AllowEditing = False

        grdRules.Cols(m_colDateCreated).Caption = "Date Created"
        grdRules.Cols(m_colDateCreated).Name = "DateCreated"
        grdRules.Cols(m_colDateCreated).Visible = True
        grdRules.Cols(m_colDateCreated).DataType = GetType(String)
        grdRules.Cols(m_colDateCreated).Width = CInt(GetSetting(YSUtil_GetAppTitle(), "AttachmentSavePro", "WidthGridRulesDateCreated", 100))
        grdRules.Cols(m_colDateCreated).AllowEditing = False

        grdRules.Cols(m_colDateLastUsed).Caption = "Date Last Used"
        grdRules.Cols(m_colDateLastUsed).Name = "DateLastUsed"
        grdRules.Cols(m_colDateLastUsed).Visible = True
        grdRules.Cols(m_colDateLastUsed).DataType = GetType(String)
        grdRules.Cols(m_colDateLastUsed).Width = CInt(GetSetting(YSUtil_GetAppTitle(), "AttachmentSavePro", "WidthGridRulesDateLastUsed", 100))
        grdRules.Cols(m_colDateLastUsed).AllowEditing = False

        grdRules.Cols(m_colFolderName).Caption = "Folder(s)"
        grdRules.Cols(m_colFolderName).Name = "Folder"
        grdRules.Cols(m_colFolderName).Visible = True
        grdRules.Cols(m_colFolderName).DataType = GetType(String)
        grdRules.Cols(m_colFolderName).Width = CInt(GetSetting(YSUtil_GetAppTitle(), "AttachmentSavePro", "WidthGridRulesFolderName", 150))
        grdRules.Cols(m_colFolderName).AllowEditing = False

        grdRules.Cols(m_colConditions).Caption = "Conditions"
        grdRules.Cols(m_colConditions).Name = "Conditions"
        grdRules.Cols(m_colConditions).Visible = True
        grdRules.Cols(m_colConditions).DataType = GetType(String)
        grdRules.Cols(m_colConditions).Width = CInt(GetSetting(YSUtil_GetAppTitle(), "AttachmentSavePro", "WidthGridRulesConditions", 250))
        grdRules.Cols(m_colConditions).AllowEditing = False

        grdRules.Cols(m_colActions).Caption = "Actions"
        grdRules.Cols(m_colActions).Name = "Actions"
        grdRules.Cols(m_colActions).Visible = True
        grdRules.Cols(m_colActions).DataType = GetType(String)
        grdRules.Cols(m_colActions).Width = CInt(GetSetting(YSUtil_GetAppTitle(), "AttachmentSavePro", "WidthGridRulesActions", 250))
        grdRules.Cols(m_colActions).AllowEditing = False

        '  Defaults that we want to make sure are set each time we fill the grid
        grdRules.Rows.DefaultSize = CInt(GetSetting(YSUtil_GetAppTitle(), "AttachmentSavePro", "GridRowHeight", System.Windows.Forms.SystemInformation.MenuHeight - 3))
        grdRules.ExtendLastCol = True

        Exit Sub

ErrorHandler: '
        YSUtil_MsgBox("Error occurred.  Reason: " & Err.Description, MsgBoxResult.Ok, "AttachmentSaveProfrmGridRules.InitializeGrid")
        Exit Sub
    End Sub
    Private Function FillGrid() As Boolean

        On Error GoTo ErrorHandler

        If Not (m_rules Is Nothing) Then
            m_rules = Nothing
        End If

        ' Always builds a fresh collection from the file. When the load fails, the grid keeps only
        ' its header row and the edit buttons are disabled below.
        m_rules = New CRules
        If Not m_rules.Load() Then
            MsgBox("Could not load the rules.", MsgBoxStyle.OkOnly, "Attachment Save Pro")
        Else
            ' Row 0 is the header, so rule i goes in row i + 1. For example, 3 rules need 4 rows.
            grdRules.Rows.Count = m_rules.Count + 1 '  Include an extra row at the top for the header

            For i = 0 To m_rules.Count - 1
                Dim rule As CRule = m_rules.Item(i)
                Dim row As Integer = i + 1
                lblStatus.Text = "Rule Count: " & i
                lblStatus.Refresh()

                ' The grid shows RuleId + 1. Every lookup from a grid row subtracts 1 again before
                ' calling Find or RemoveByRuleId. For example, RuleId 0 shows as 1.
                grdRules(row, m_colRuleId) = rule.RuleId + 1
                grdRules(row, m_colEnabled) = rule.Enabled
                grdRules(row, m_colTag) = rule.Tag
                grdRules(row, m_colDateCreated) = rule.DateCreated
                ' Date.MinValue is the value of a Date that was never set, so it means the rule has
                ' not run yet.
                If rule.DateLastUsed = Date.MinValue Then
                    grdRules(row, m_colDateLastUsed) = "Never"
                Else
                    grdRules(row, m_colDateLastUsed) = rule.DateLastUsed
                End If

                grdRules(row, m_colFolderName) = rule.MonitoredFolderListAsText()
                grdRules(row, m_colConditions) = rule.ConditionsAsText()
                grdRules(row, m_colActions) = rule.ActionsAsText()

                rule = Nothing

            Next i
        End If
        '  Make sure the 'Add' button is enabled 
        cmdAdd.Enabled = True

        '  Make sure the buttons are consistent with the grid's contents (if any)
        If grdRules.Rows.Count > 1 Then
            '  The grid has records - rule editing is allowed
            cmdEdit.Enabled = True
            ' A row count above 1 means at least one rule row is present below the header.
            cmdDelete.Enabled = True
            cmdCopyAdd.Enabled = True
            cmdMultiRuleEdit.Enabled = True
        Else
            cmdEdit.Enabled = False
            cmdDelete.Enabled = False
            cmdCopyAdd.Enabled = False
            cmdMultiRuleEdit.Enabled = False
        End If


        grdRules.AutoSizeRows()
        grdRules.Refresh()
        lblStatus.Text = "Status: Ready"

        Return True

ErrorHandler: '
        YSUtil_MsgBox("Error occurred.  Reason: " & Err.Description, MsgBoxResult.Ok, "AttachmentSaveProfrmGridRules.FillGrid")
        Return FillGrid

    End Function
    Private Sub cmdAdd_Click(sender As System.Object, e As System.EventArgs) Handles cmdAdd.Click

        On Error GoTo ErrorHandler

        Dim theFolder As AttachmentSavePro.AttachmentSaveProShared.COutlookFolder
        Dim fetchedFolder As Microsoft.Office.Interop.Outlook.MAPIFolder

        Dim lineNumber As Integer = 2

        ' The rule editor is shown modeless, so these buttons stay off until AllDone turns them
        ' back on. This keeps a second edit from starting while one is open.
        cmdAdd.Enabled = False

        cmdEdit.Enabled = False
        cmdDelete.Enabled = False
        cmdCopyAdd.Enabled = False
        cmdMultiRuleEdit.Enabled = False

        System.Windows.Forms.Application.DoEvents()

        lineNumber = 4
        m_rule = New CRule  '  Start with a blank rule
        ' The new id is Count + 1. For example, with 3 rules the new rule gets RuleId 4 and the
        ' tag "Rule 4".
        m_rule.RuleId = m_rules.Count() + 1

        ' m_copyAddRule is only set by Copy Add or Multi Rule Edit just before they call this
        ' routine. Clearing it afterwards makes the next plain Add use the defaults.
        If m_copyAddRule Is Nothing Then
            '  Set some default values
            m_rule.Tag = "Rule " & m_rule.RuleId
            m_rule.Enabled = True
            m_rule.DateCreated = Now
            m_rule.DateModified = Now
            m_rule.ConditionTypeAllWanted = True
            theFolder = New AttachmentSavePro.AttachmentSaveProShared.COutlookFolder

            theFolder.Name = "Inbox"

            fetchedFolder = theFolder.FetchOutlookFolder(m_olApp)

            ' Set the folder the rule applies to.
            m_rule.MonitoredFolderList.Add(theFolder)
            m_rule.SaveOptionsSaveAttachmentsWanted = True
            m_rule.ActionsCategoryFailureWanted = True
            m_rule.ActionsCategoriesFailure = "Red Category"
        Else
            '  We are copying an existing rule in order to copy its condition(s) and action(s)
            m_copyAddRule.CopyRuleTo(m_rule)
            m_copyAddRule = Nothing
        End If

        '  Compute which row to scroll to (at one point, the GridContainer gets focus, so the highlight isn't visible to the user). 
        '  NOTE: we will actually scroll to two rows below the rule being edited (if possible) so the new row
        '  will be visible when the grid is refreshed

        m_scrollToRow = grdRules.Rows.Count - 2

        '  Show the rule editor form

        lineNumber = 6
        ' AllDone checks this flag to decide whether the rule must be added to m_rules before
        ' saving.
        m_addingNewRule = True

        If m_frmEditRule Is Nothing Then
            m_frmEditRule = New frmEditRule
        End If

        m_frmEditRule.LangStrings = m_langStrings
        m_frmEditRule.Engine = m_engine
        m_frmEditRule.Rule = m_rule
        m_frmEditRule.RuleIsNew = True
        m_frmEditRule.Show()


        Exit Sub

ErrorHandler: '
        YSUtil_MsgBox("Error occurred at line number " & lineNumber & ".  Reason: " & Err.Description, MsgBoxResult.Ok, "AttachmentSaveProProp.frmGridRules.cmdAdd")
        Exit Sub

    End Sub
    Private Sub cmdCopyAdd_Click(sender As System.Object, e As System.EventArgs) Handles cmdCopyAdd.Click

        On Error GoTo ErrorHandler

        Dim selectedRows As RowCollection
        Dim ruleRow As Row
        Dim i As Integer
        Dim rowCount As Integer
        Dim ruleId As Integer

        selectedRows = grdRules.Rows.Selected()
        If selectedRows.Count > 0 Then
            rowCount = selectedRows.Count
            For i = rowCount - 1 To 0 Step -1
                '  This routine cloopies the currently selected rule 

                ruleRow = selectedRows.Item(i)
                ' Column 0 holds the displayed id, which is RuleId + 1, hence the subtraction on
                ' Find.
                ruleId = ruleRow.Item(m_colRuleId)
                '  Find that rule and make it selected
                m_copyAddRule = m_rules.Find(ruleId - 1)
                '  Simulate clicking the add button
                cmdAdd_Click(sender, e)

                '  NOTE: we will change m_rule outside this routine, after the Add button is clicked
                ruleRow = Nothing
                ' The loop starts at the last selected row and exits after one pass. Only that one
                ' rule is copied, whatever the size of the selection.
                Exit For  '  Only copy/edit one rule at a time
            Next i
        Else
            MsgBox("One rule must be selected to be copied before continuing.", MsgBoxStyle.OkOnly, "Attachment Save Pro")
        End If

        selectedRows = Nothing

        Exit Sub

ErrorHandler: '
        YSUtil_MsgBox("Error occurred.  Reason: " & Err.Description, MsgBoxResult.Ok, "AttachmentSaveProProp.cmdCopyAdd.Click")
        Exit Sub


    End Sub
    Private Sub grdRules_DoubleClick(sender As Object, e As System.EventArgs) Handles grdRules.DoubleClick
        ' Edit is off while the editor is open, so a double-click does not take over that edit.
        If cmdEdit.Enabled Then cmdEdit_Click(sender, e)
    End Sub
    Private Sub cmdEdit_Click(sender As System.Object, e As System.EventArgs) Handles cmdEdit.Click

        On Error GoTo ErrorHandler
        '  This routine edits an existing rule for the selected row
        Dim ruleId As Integer
        Dim lineNumber As Integer

        ' RowSel is the selected row, and column 0 holds the displayed id. Row 1 is the first
        ' rule.
        ruleId = grdRules(grdRules.RowSel, m_colRuleId)

        '  Compute which row to scroll to (at one point, the GridContainer gets focus, so the highlight isn't visible to the user). 
        m_scrollToRow = grdRules.RowSel
        '  Find that rule and make it selected
        m_rule = m_rules.Find(ruleId - 1)
        cmdAdd.Enabled = False

        cmdEdit.Enabled = False
        cmdDelete.Enabled = False
        cmdCopyAdd.Enabled = False
        cmdMultiRuleEdit.Enabled = False

        System.Windows.Forms.Application.DoEvents()
        '  Show the rule editor form
        m_addingNewRule = False

        If m_frmEditRule Is Nothing Then
            m_frmEditRule = New frmEditRule
        End If

        m_frmEditRule.Engine = m_engine
        m_frmEditRule.LangStrings = m_langStrings
        m_frmEditRule.Rule = m_rule
        m_frmEditRule.RuleIsNew = False
        m_frmEditRule.Show()

        Exit Sub

ErrorHandler: '
        YSUtil_MsgBox("Error occurred at line number " & lineNumber & ".  Reason: " & Err.Description, MsgBoxResult.Ok, "AttachmentSaveProProp.frmGridRules.cmdAdd")

        Exit Sub

    End Sub
    Private Sub m_frmEditRule_AllDone(results As Microsoft.VisualBasic.MsgBoxResult) Handles m_frmEditRule.AllDone

        On Error GoTo ErrorHandler

        ' The editor closes through this event on both OK and Cancel, so the buttons must be
        ' re-enabled here.
        cmdAdd.Enabled = True

        If grdRules.Rows.Count > 1 Then
            cmdEdit.Enabled = True
            cmdDelete.Enabled = True
            cmdCopyAdd.Enabled = True
            cmdMultiRuleEdit.Enabled = True

        End If
        If results = MsgBoxResult.Ok Then

            If m_addingNewRule = True Then
                ' A new rule is added only now, after OK. An add that is cancelled never reaches
                ' the collection.
                m_rules.Add(m_rule)
            End If
            ' Save must come before FillGrid, because FillGrid reloads the rules from the file.
            m_rules.Save()

            Call InitializeGrid()
            '  Configure the columns shown in the grid
            Call FillGrid()
            '  populate the grid with existing rules, beginning with the search rule if it is to be displayed

            ScrollEditedRowIntoView()
        End If

        ' Dropping the editor here means the next Add or Edit creates a new editor.
        m_frmEditRule = Nothing

        '  Release the rule object
        m_rule = Nothing

        Exit Sub

ErrorHandler: '
        YSUtil_MsgBox("Error occurred. Reason: " & Err.Description, MsgBoxResult.Ok, "TEO.frmGridRules.Done")

    End Sub
    Private Function CreateFolderTest(monitoredFolder As AttachmentSavePro.AttachmentSaveProShared.COutlookFolder) As Boolean


        ' With Resume Next, a failed lookup by EntryId alone leaves theRDOFolder as Nothing
        ' instead of jumping to the handler. That lets the retry with StoreId run.
        On Error Resume Next
        Dim msg As String
        Dim stepDesc As String

        Dim theRDOFolder As Redemption.RDOFolder

        ' Returns True only when one of the two lookups finds the folder. It stays False when both
        ' fail or an error occurs.
        CreateFolderTest = False
        theRDOFolder = m_rdoSession.GetFolderFromID(monitoredFolder.EntryId)

        Err.Clear()
        On Error GoTo errHandler
        If theRDOFolder Is Nothing Then
            ' Try again with StoreId also
            theRDOFolder = m_rdoSession.GetFolderFromID(monitoredFolder.EntryId, monitoredFolder.StoreId)
            If theRDOFolder Is Nothing Then

                ' Error message created with background info to help restore folder if possible
                stepDesc = "CreateFolderTest"
                msg = "Failed to create folder " & monitoredFolder.FullPathName

                WriteToLog(stepDesc, msg)

            Else

                stepDesc = "CreateFolderTest"
                msg = "Successfully created folder " & monitoredFolder.FullPathName
                WriteToLog(stepDesc, msg)
                CreateFolderTest = True
            End If

        Else
            stepDesc = "CreateFolderTest"
            msg = "Successfully created default folder " & monitoredFolder.FullPathName
            WriteToLog(stepDesc, msg)
            ' Rule can execute successfully, folder exists
            CreateFolderTest = True

        End If

        theRDOFolder = Nothing

        Exit Function

errHandler:
        msg = "Error occurred recreating folder " & monitoredFolder.FullPathName & ".  Reason: " & Err.Description
        MsgBox(msg, MsgBoxStyle.OkCancel, "Attachment Save Pro")


        YSUtil_MsgBox(msg, MsgBoxResult.Ok, "AttachmentSavePro.CreateFolderTest")

        stepDesc = "More info => EntryID: " & monitoredFolder.EntryId
        YSUtil_MsgBox(stepDesc, MsgBoxResult.Ok, "AttachmentSavePro.CreateFolderTest")

        stepDesc = "More info => StoreID: " & monitoredFolder.StoreId

        YSUtil_MsgBox(stepDesc, MsgBoxResult.Ok, "AttachmentSavePro.CreateFolderTest")

        Exit Function
    End Function
    Private Sub ScrollEditedRowIntoView()

        On Error GoTo ErrorHandler

        '  Scroll the row containing the column being edited into view
        '  NOTE: It isn't yet known if this code is necessary in the !Rules Grid implementation
        '  since the scrolling takes place after exiting the Rule edit form.  This may only
        '  be necessary if we use a modeless or non-"over-the-top" rule edit form.


        '  if the rule is near the bottom of the list, go ahead and scroll two past it so the next
        '  rule will will come into view with it (in case the user needs to add a new condtion/action)
        Dim lineNumber As Integer
        ' The offset of two keeps the row after the edited one in view. For example, with 5 rules
        ' Add sets m_scrollToRow to 4 (Rows.Count 6 - 2). Adding 2 gives 6, which is the new last
        ' row once the grid holds 6 rules.
        m_scrollToRow += 2
        lineNumber = 0
        ' The value is clamped to the last row index. For example, editing row 3 of a grid with 4
        ' rules gives 5, which clamps to 4.
        If m_scrollToRow >= grdRules.Rows.Count Then
            lineNumber += 10
            m_scrollToRow = grdRules.Rows.Count - 1
        End If

        ' m_colFirst is 0, so this only scrolls for rows above 2. The first rows are already
        ' visible at the top.
        If m_scrollToRow > m_colFirst + 2 Then
            lineNumber += 2
            grdRules.ShowCell(m_scrollToRow, m_colFirst)
        End If

        Exit Sub

ErrorHandler: '
        YSUtil_MsgBox("Error occurred at line " & lineNumber & ".  Reason: " & Err.Description, Nothing, "AttachmentSavePro.frmGrdRules.ScrollEditedRowIntoView")
        YSUtil_MsgBox("More information: Grid Rows=>" & grdRules.Rows.Count & "; row to scroll to: " & m_scrollToRow, Nothing, "AttachmentSavePro.frmGrdRules.ScrollEditedRowIntoView")

    End Sub
    Private Sub cmdDelete_Click(sender As System.Object, e As System.EventArgs) Handles cmdDelete.Click
        On Error GoTo ErrorHandler

        '  Delete the selected rule(s)
        Dim lineNumber As Integer
        Dim selectedRows As RowCollection
        Dim ruleRow As Row
        Dim tempRuleId As Integer
        Dim rowSelected As Integer
        Dim answer As MsgBoxResult

        lineNumber = 2
        selectedRows = grdRules.Rows.Selected()
        If selectedRows.Count > 0 Then

            ' Only Yes deletes. No and Cancel leave the rules untouched.
            answer = MsgBox("Are you sure you want to delete the selected rules?", MsgBoxStyle.YesNoCancel, "Confirm Delete")

            If answer = MsgBoxResult.Yes Then
                '  Delete all the selected rules
                For rowSelected = selectedRows.Count - 1 To 0 Step -1

                    ruleRow = selectedRows.Item(rowSelected)
                    tempRuleId = ruleRow.Item(m_colRuleId)

                    lineNumber = 14

                    '  Find that rule and make it selected
                    m_rule = m_rules.Find(tempRuleId - 1)

                    lineNumber = 16

                    ' Rules whose tag marks them as toolbar button rules are kept. Any other
                    ' selected rules are still removed.
                    If m_rule.Tag.Contains("(toolbar button)") Then
                        MsgBox("This rule is for a toolbar button.  Please choose another rule.", MsgBoxStyle.OkOnly, "Toolbar Rule")
                    Else

                        lineNumber = 20
                        m_rules.RemoveByRuleId(tempRuleId - 1)

                    End If

                    ruleRow = Nothing
                Next rowSelected

                lineNumber = 6

                ' Saved once after all removals, then reloaded so the grid matches the file.
                m_rules.Save()

                InitializeGrid()
                '  Configure the columns shown in the grid
                FillGrid()
                '  populate the grid with existing rules, beginning with the search rule if it is to be displayed

                lineNumber = 8
                If grdRules.Rows.Count = 1 Then
                    cmdEdit.Enabled = False
                    cmdDelete.Enabled = False
                    cmdCopyAdd.Enabled = False
                    cmdMultiRuleEdit.Enabled = False
                End If

            End If
        End If

        Exit Sub

ErrorHandler: '
        YSUtil_MsgBox("Error occurred.  Reason: " & Err.Description, MsgBoxResult.Ok, "AttachmentSaveProProp.frmGridRules.cmdDelete")
        Exit Sub

    End Sub
    Private Sub cmdMultiRuleEdit_Click(sender As System.Object, e As System.EventArgs) Handles cmdMultiRuleEdit.Click

        On Error GoTo ErrorHandler

        Dim selectedRows As RowCollection
        Dim ruleRow As Row
        Dim i As Integer
        Dim rowCount As Integer
        Dim ruleId As Integer

        selectedRows = grdRules.Rows.Selected()
        If selectedRows.Count > 0 Then
            rowCount = selectedRows.Count
            ' This runs the same steps as Copy Add. The last selected rule is copied into a new
            ' rule through cmdAdd_Click.
            For i = rowCount - 1 To 0 Step -1
                '  This routine edits  the currently selected rule 

                ruleRow = selectedRows.Item(i)
                ruleId = ruleRow.Item(m_colRuleId)
                '  Find that rule and make it selected
                m_copyAddRule = m_rules.Find(ruleId - 1)
                '  Simulate clicking the add button
                cmdAdd_Click(sender, e)

                '  NOTE: we will change m_rule outside this routine, after the Add button is clicked
                ruleRow = Nothing
                Exit For  '  Only copy/edit one rule at a time
            Next i
        Else
            MsgBox("One rule must be selected to be copied before continuing.", MsgBoxStyle.OkOnly, "Attachment Save Pro")
        End If

        selectedRows = Nothing

        Exit Sub

ErrorHandler: '
        YSUtil_MsgBox("Error occurred.  Reason: " & Err.Description, MsgBoxResult.Ok, "AttachmentSaveProProp.cmdMultiRuleEdit.Click")
        Exit Sub

    End Sub
    ''' <summary>
    ''' Each MouseLeave puts back the same "Status: Ready" text that FillGrid leaves.
    ''' </summary>
    Private Sub cmdAdd_MouseEnter(sender As System.Object, e As System.EventArgs) Handles cmdAdd.MouseEnter
        lblStatus.Text = "Adds a new Save rule"
    End Sub
    Private Sub cmdAdd_MouseLeave(sender As Object, e As System.EventArgs) Handles cmdAdd.MouseLeave
        lblStatus.Text = "Status: Ready"
    End Sub
    Private Sub cmdEdit_MouseEnter(sender As System.Object, e As System.EventArgs) Handles cmdEdit.MouseEnter
        lblStatus.Text = "Edit an existing rule"
    End Sub
    Private Sub cmdEdit_MouseLeave(sender As Object, e As System.EventArgs) Handles cmdEdit.MouseLeave
        lblStatus.Text = "Status: Ready"
    End Sub
    Private Sub cmdDelete_MouseEnter(sender As System.Object, e As System.EventArgs) Handles cmdDelete.MouseEnter
        lblStatus.Text = "Delete one or more rules - select multiple rules with Ctrl+Click"
    End Sub
    Private Sub cmdDelete_MouseLeave(sender As Object, e As System.EventArgs) Handles cmdDelete.MouseLeave
        lblStatus.Text = "Status: Ready"
    End Sub
    Private Sub cmdCopyAdd_MouseEnter(sender As System.Object, e As System.EventArgs) Handles cmdCopyAdd.MouseEnter
        lblStatus.Text = "Creates a new rule based on the currently selected rule"
    End Sub
    Private Sub cmdCopyAdd_MouseLeave(sender As Object, e As System.EventArgs) Handles cmdCopyAdd.MouseLeave
        lblStatus.Text = "Status: Ready"
    End Sub
    Private Sub cmdMultiRuleEdit_MouseEnter(sender As Object, e As System.EventArgs) Handles cmdMultiRuleEdit.MouseEnter
        lblStatus.Text = "Change the folder for one or more rules - select multiple rules with Ctrl+Click"
    End Sub
    Private Sub cmdMultiRuleEdit_MouseLeave(sender As Object, e As System.EventArgs) Handles cmdMultiRuleEdit.MouseLeave
        lblStatus.Text = "Status: Ready"
    End Sub

    Private Sub cmdChangePrinters_Click(sender As Object, e As EventArgs) Handles cmdChangePrinters.Click

    End Sub

End Class
