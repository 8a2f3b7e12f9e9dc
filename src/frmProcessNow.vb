' Shows a form where the user picks Outlook folders and then applies the stored rule tagged
' "Process Now (options button)" to every item in them, saving matching emails and attachments.
' Load reads the language strings, takes the Outlook application from the setter or the engine,
' and starts with an empty folder dictionary. The folder buttons fill that dictionary and redraw
' the list. Process Now walks the dictionary and resolves each folder, then runs the rule over its
' items from last to first. It reports Busy and then Ready to the engine queue, and a flag set by
' Cancel stops the run. The edit button opens the same rule in the rule editor.
Imports ElnetoInterfaceEngine
Imports ElnetoShared.CYSUtil

Partial Friend Class frmProcessNow
    Inherits System.Windows.Forms.Form

#Region " Private Properties "

    ''' <summary>
    ''' Outlook session that every folder lookup and the save manager use; it comes from
    ''' OutlookApplication, from Engine.olApp in Load, or is created on demand in
    ''' cmdProcessNow_Click.
    ''' </summary>
    Private m_olApp As Microsoft.Office.Interop.Outlook.Application
    Private m_engine As IEngineAPI
    ''' <summary>
    ''' Folders chosen for processing, keyed by a string and holding name, entry id and store id;
    ''' Load recreates it empty each time the form opens.
    ''' </summary>
    Private m_synchronizeFolderList As Dictionary(Of String, ElnetoShared.CFolder)
    ''' <summary>
    ''' Declared WithEvents so that its Progress event reaches m_saveManager_Progress; it exists
    ''' only while a run is in progress and is cleared on every exit path.
    ''' </summary>
    Private WithEvents m_saveManager As AttachmentSavePro.AttachmentSaveProShared.CSaveItem
    Private Const m_demoLimit As Integer = 10
    Private m_demoCount As Integer
    ''' <summary>
    ''' Cancel flag: set True when a run starts, set False by cmdCancel_Click, and read after each
    ''' item and each folder.
    ''' </summary>
    Private m_keepGoing As Boolean
    Private m_langStrings As Generic.Dictionary(Of String, String)

#End Region

#Region " Public Properties "

    Public Property Engine() As IEngineAPI
        Get

            Return m_engine

        End Get
        Set(ByVal value As IEngineAPI)

            m_engine = value

        End Set
    End Property

    ''' <summary>
    ''' Only the first non-Nothing value is kept, so a later assignment can't swap the Outlook
    ''' session under a form that already has one.
    ''' </summary>
    Public WriteOnly Property OutlookApplication() As Microsoft.Office.Interop.Outlook.Application
        Set(ByVal value As Microsoft.Office.Interop.Outlook.Application)

            If m_olApp Is Nothing Then
                ' Saves us a trip to the interface engine...
                m_olApp = value

            End If

        End Set
    End Property

#End Region

    ''' <summary>
    ''' Opens the folder picker for a single folder; it differs from cmdMultiFolder_Click only in
    ''' the False flag and the caption of the error box.
    ''' </summary>
    Private Sub cmdSingleFolder_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSingleFolder.Click

        '-----------------------------------------------------------------------------------
        ' The following was taken as is from SynchronizeFolders.
        '-----------------------------------------------------------------------------------

        On Error GoTo Bye

        Dim extendedProperties As New ElnetoShared.CExtendedMAPIProperties

        ' The picker gets the dictionary itself, and when it returns True the visible list is
        ' rebuilt from that dictionary.
        If extendedProperties.PickOutlookFolders(m_olApp, False, m_synchronizeFolderList, YSUtil_GetHelpForControl(m_langStrings, 184), "") Then
            LoadIt()

        End If

        extendedProperties = Nothing

        Exit Sub

Bye:
        YSUtil_MsgBox("Error occurred.  Reason: " & Err.Description, , "AttachmentSavePro.ProcessNow.ChooseSingleFolder")
        Err.Clear()

    End Sub

    ''' <summary>
    ''' Same flow as the single-folder button, but with True passed to the picker so more than one
    ''' folder can be chosen.
    ''' </summary>
    Private Sub cmdMultiFolder_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMultiFolder.Click

        On Error GoTo Bye

        Dim extendedProperties As New ElnetoShared.CExtendedMAPIProperties

        If extendedProperties.PickOutlookFolders(m_olApp, True, m_synchronizeFolderList, YSUtil_GetHelpForControl(m_langStrings, 184), "") Then
            LoadIt()

        End If

        extendedProperties = Nothing

        Exit Sub

Bye:
        YSUtil_MsgBox("Error occurred.  Reason: " & Err.Description, , "AttachmentSavePro.ProcessNow.ChooseMultiFolder")
        Err.Clear()

    End Sub

    Private Sub InitializeIt()

        Dim index As Integer
        Dim totalCount As Integer = GetSetting(YSUtil_GetAppTitle(), "AttachmentSavePro", "ProcessNowFolderCount", "0")
        Dim cf As ElnetoShared.CFolder

        For index = 1 To totalCount
            cf = New ElnetoShared.CFolder

            cf.Name = GetSetting(YSUtil_GetAppTitle(), "AttachmentSavePro", "ProcessNowFolderName" & index, "")
            cf.EntryId = GetSetting(YSUtil_GetAppTitle(), "AttachmentSavePro", "ProcessNowFolderEntryId" & index, "")
            cf.StoreId = GetSetting(YSUtil_GetAppTitle(), "AttachmentSavePro", "ProcessNowFolderStoreId" & index, "")

            m_synchronizeFolderList.Add(cf.EntryId & ":" & cf.StoreId, cf)

            cf = Nothing

        Next

    End Sub

    ''' <summary>
    ''' Redraws the list box with one row per dictionary entry, showing only the folder name, in the
    ''' dictionary's enumeration order.
    ''' </summary>
    Private Sub LoadIt()

        Dim folder As KeyValuePair(Of String, ElnetoShared.CFolder)

        lstFolderName.ColumnHeaders = False
        lstFolderName.ExtendRightColumn = True

        ' The list is cleared first so a redraw after a second pick doesn't duplicate rows.
        lstFolderName.ClearItems()

        For Each folder In m_synchronizeFolderList

            lstFolderName.AddItem(folder.Value.Name)

        Next

    End Sub

    Private Sub SaveIt()

        SaveSetting(YSUtil_GetAppTitle(), "AttachmentSavePro", "ProcessNowFolderCount", m_synchronizeFolderList.Count)

        Dim index As Integer = 1
        Dim folder As KeyValuePair(Of String, ElnetoShared.CFolder)

        For Each folder In m_synchronizeFolderList

            SaveSetting(YSUtil_GetAppTitle(), "AttachmentSavePro", "ProcessNowFolderName" & index, folder.Value.Name)
            SaveSetting(YSUtil_GetAppTitle(), "AttachmentSavePro", "ProcessNowFolderEntryId" & index, folder.Value.EntryId)
            SaveSetting(YSUtil_GetAppTitle(), "AttachmentSavePro", "ProcessNowFolderStoreId" & index, folder.Value.StoreId)

            index += 1

        Next

    End Sub

    ''' <summary>
    ''' Drops the references held for a run before closing; FormClosed then clears the remaining
    ''' fields.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click

        ' Remember to remove these...
        m_saveManager = Nothing
        m_olApp = Nothing
        m_engine = Nothing

        ' Close!
        Close()

    End Sub

    Private Function FolderPath(ByRef olFolderItem As Object) As String

        On Error GoTo Bye
        Dim tempPath As String = ""

        If olFolderItem.Class = Microsoft.Office.Interop.Outlook.OlObjectClass.olFolder Then

            If Strings.Left(m_olApp.Version, 1) = "1" Then
                tempPath = olFolderItem.FolderPath

                While Strings.Left(tempPath, 1) = "\"
                    tempPath = Strings.Right(tempPath, Len(tempPath) - 1)

                End While

            Else

                If olFolderItem.Parent.Class = Microsoft.Office.Interop.Outlook.OlObjectClass.olFolder Then
                    ' Recurse...
                    tempPath = FolderPath(olFolderItem.Parent) & "\" & YSUtil_NormalizePath(olFolderItem.Name, "-")

                Else
                    ' This must be the root folder...
                    tempPath = YSUtil_NormalizePath(olFolderItem.Name, "-")

                End If

            End If

            Return tempPath

        Else

            Return ""

        End If

Bye:
        ' Return an empty string!
        Return ""

    End Function

    Private Sub frmProcessNow_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        YSUtil_SetTheme(Me)

        ' The strings must be loaded before SetControlsWithLocalStrings and before any button
        ' looks up a caption or prompt by its number.
        YSUtil_LoadLanguageStrings(m_langStrings, "AttachmentSavePro")

        SetControlsWithLocalStrings()

        ' When the setter was never used the form falls back to the engine's Outlook object; with
        ' neither, it only warns, and cmdProcessNow_Click will later create its own Outlook
        ' application.
        If m_olApp Is Nothing Then
            If m_engine Is Nothing Then
                YSUtil_MsgBox("Error occurred.  No valid Outlook object was found.", MsgBoxResult.Ok, "ProcessNow.Load")

            Else
                m_olApp = Engine.olApp

            End If

        End If

        lstFolderName.ClearItems()

        ' Each opening starts with no folders, so Process Now has nothing to do until a picker
        ' fills the list.
        m_synchronizeFolderList = New Dictionary(Of String, ElnetoShared.CFolder)

    End Sub

    Private Sub frmProcessNow_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Remember to remove these...
        m_synchronizeFolderList = Nothing
        m_olApp = Nothing
        m_engine = Nothing
        m_langStrings = Nothing

    End Sub

    ''' <summary>
    ''' Each caption is looked up by a fixed number in m_langStrings, so the texts depend on what
    ''' YSUtil_LoadLanguageStrings loaded.
    ''' </summary>
    Private Sub SetControlsWithLocalStrings()

        Text = YSUtil_GetHelpForControl(m_langStrings, 100)
        Label1.Text = YSUtil_GetHelpForControl(m_langStrings, 101)
        Frame2.Text = YSUtil_GetHelpForControl(m_langStrings, 102)
        lblDetails.Text = YSUtil_GetHelpForControl(m_langStrings, 103)
        cmdProcessNow.Text = YSUtil_GetHelpForControl(m_langStrings, 104)
        Label3.Text = YSUtil_GetHelpForControl(m_langStrings, 105)
        Frame1.Text = YSUtil_GetHelpForControl(m_langStrings, 106)
        lblFolder.Text = YSUtil_GetHelpForControl(m_langStrings, 107)
        cmdOK.Text = YSUtil_GetHelpForControl(m_langStrings, 108)

    End Sub

    Private Sub frmProcessNow_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' Esc closes the form. A KeyAscii of 0 marks the key as handled.
        If KeyAscii = Keys.Escape Then Close()
        ' The character is written back unchanged, so only Esc has an effect here.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Shows the file the save manager reports it is working on.
    ''' </summary>
    Private Sub m_saveManager_Progress(ByVal workingOnFilename As String) Handles m_saveManager.Progress
        lblDetails.Text = workingOnFilename
        ' The run holds the UI thread, so the form is repainted at once to make the new text
        ' visible.
        Refresh()

    End Sub

    ''' <summary>
    ''' Only sets the flag; the running loop sees it at its next check, which can happen because the
    ''' loop calls Application.DoEvents between items.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click

        m_keepGoing = False

        AttachmentSavePro.AttachmentSaveProShared.GlobalShared.WriteToLog("cmdCancel", "Cancel requested...")


    End Sub

    Private Sub cmdCancel_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.EnabledChanged

        ' Cancel is on only while a run goes on. Meanwhile no second run may start and the folder
        ' list the run walks may not change.
        cmdProcessNow.Enabled = Not cmdCancel.Enabled
        cmdSingleFolder.Enabled = Not cmdCancel.Enabled
        cmdMultiFolder.Enabled = Not cmdCancel.Enabled

    End Sub

    ''' <summary>
    ''' Opens the rule editor on the same rule tag that cmdProcessNow_Click loads.
    ''' </summary>
    Private Sub cmdEditRule_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEditRule.Click

        EditButtonRule("Process Now (options button)")

    End Sub

    ''' <summary>
    ''' Runs the rule over every chosen folder on the UI thread, keeping the form responsive through
    ''' Application.DoEvents. The engine gets Busy at the start and Ready on each exit: empty list,
    ''' normal end and error.
    ''' </summary>
    Private Sub cmdProcessNow_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdProcessNow.Click

        Dim olNS As Microsoft.Office.Interop.Outlook.NameSpace
        Dim olFolder As Microsoft.Office.Interop.Outlook.MAPIFolder
        Dim olItems As Microsoft.Office.Interop.Outlook.Items
        Dim olItem As Object
        Dim sFolders As System.Collections.Generic.Dictionary(Of String, ElnetoShared.CFolder).Enumerator
        Dim folder As ElnetoShared.CFolder
        Dim saveResult As Integer
        Dim totalCount As Integer
        Dim folderPath As String
        Dim folderName As String
        Dim folderId As String
        Dim storeId As String
        Dim saved As Integer
        Dim rdoSession As Redemption.RDOSession
        Dim mailBoxPrefix As String = String.Empty

        On Error GoTo Bye

        ' If m_engine is Nothing this call raises, and the handler at Bye skips the Ready message
        ' because it checks m_engine first.
        m_engine.YSSendMessageToModule("EngineQueue", "AttachmentSavePro; Status:Busy")

        Dim includeMailboxNamePath As Boolean
        Dim fixMailboxNamePath As Boolean
        ' Each stage sets lineNumber before it runs, and the error box reports the last value
        ' reached.
        Dim lineNumber As Integer = 2

        folderPath = ""

        If m_olApp Is Nothing Then
            lineNumber = 3
            m_olApp = New Microsoft.Office.Interop.Outlook.ApplicationClass
        End If

        olNS = m_olApp.GetNamespace("MAPI")

        ' A Redemption session is attached to the same MAPI session that Outlook's namespace uses.
        rdoSession = CreateObject("SSOutlook.SSRDOSession", "")
        rdoSession.MAPIOBJECT = olNS.MAPIOBJECT

        'Get batch rule
        ' DO NOT create a new rule!
        ' For running, only load an existing rule!
        Dim allRules As New AttachmentSavePro.AttachmentSaveProShared.CRules
        Dim theRule As AttachmentSavePro.AttachmentSaveProShared.CRule = allRules.LoadButtonRule("Process Now (options button)")

        ' The rule is stamped and saved before the folder count is checked, so a run with no
        ' folders still updates its last-used date.
        theRule.DateLastUsed = Now()
        allRules.Save("")

        m_saveManager = New AttachmentSavePro.AttachmentSaveProShared.CSaveItem
        m_saveManager.OutlookApplication = m_olApp
        m_saveManager.LangStrings = m_langStrings
        m_saveManager.Rule = theRule
        m_keepGoing = True

        ' Enabling Cancel raises cmdCancel_EnabledChanged, which disables Process Now and both
        ' folder pickers until the run ends.
        cmdCancel.Enabled = True

        AttachmentSavePro.AttachmentSaveProShared.GlobalShared.WriteToLog("ProcessNow", "Batch Rule: " & theRule.AsXML())

        totalCount = m_synchronizeFolderList.Count

        lineNumber = 24
        ' With no folders the run ends here: Cancel is disabled again, which re-enables the other
        ' buttons, and the engine is told Ready.
        If totalCount = 0 Then
            MsgBox(YSUtil_GetHelpForControl(m_langStrings, 276), , "Attachment Save Pro")
            cmdCancel.Enabled = False
            m_engine.YSSendMessageToModule("EngineQueue", "AttachmentSavePro; Status:Ready")
            Exit Sub
        End If


        lineNumber = 26
        olNS = m_olApp.GetNamespace("MAPI")

        sFolders = m_synchronizeFolderList.GetEnumerator

        While sFolders.MoveNext

            folder = sFolders.Current.Value

            folderPath = folder.Name
            folderId = folder.EntryId
            storeId = folder.StoreId

            lineNumber = 28
            ' Lookup errors are swallowed here so a folder that can't be found is logged and
            ' skipped instead of ending the whole run.
            On Error Resume Next
            olFolder = olNS.GetFolderFromID(folderId)

            If olFolder Is Nothing Then

                If storeId <> "" Then
                    ' When the entry id alone finds nothing and a store id was saved, the lookup
                    ' is retried with both.
                    olFolder = olNS.GetFolderFromID(folderId, storeId)

                End If

                If olFolder Is Nothing Then
                    AttachmentSavePro.AttachmentSaveProShared.GlobalShared.WriteToLog("ProcessNow", "Could not find folder " & folderPath & ".  Skipping it...")

                End If

            End If

            ' The error from a failed lookup is cleared, and the next statement re-arms the Bye
            ' handler for the rest of the folder.
            Err.Clear()

            On Error GoTo Bye

            lineNumber = 30

            ' A folder still Nothing after both lookups is skipped, and the loop moves on to the
            ' next entry.
            If Not olFolder Is Nothing Then

                ' Get the folders now
                If includeMailboxNamePath Then

                    lineNumber = 322
                    ' Here we actually get the folder path that leads up to this folder
                    folderPath = olFolder.FolderPath

                    lineNumber = 324
                    ' Remove slashes that are at the beginning of the folderPath
                    If folderPath <> "" Then
                        ' Remove the mailbox name from folder path, if it is there

                        If Not fixMailboxNamePath Then
                            If folderPath.StartsWith("\\") Then
                                ' Remove the first directory level, since it is the mailbox name
                                Dim separatorAfterMailbox As Integer = folderPath.IndexOf(System.IO.Path.DirectorySeparatorChar, 3)

                                If separatorAfterMailbox <> -1 Then
                                    folderPath = folderPath.Substring(separatorAfterMailbox)

                                End If
                            End If
                        End If

                        ' Make sure the final path doesn't contain invalid characters!
                        ' Especially with this value coming from a user, we can not trust this value
                        folderPath = AttachmentSavePro.AttachmentSaveProShared.GlobalShared.MakeValidPath(folderPath, "-")

                        ' Add this to the original path
                        folderPath = mailBoxPrefix & folderPath & "\"

                    Else
                        lineNumber = 326

                        ' Use the original meta data
                        folderName = olFolder.Name
                        ' Add this to the original path
                        folderPath = mailBoxPrefix & folderName & "\"

                    End If

                    ' Keep Outlook and Exchange folders the same...
                    ' Keep generated path synched up with Outlook path
                    Dim hasNameSpace As Boolean = False

                    If folderPath.StartsWith("\\") Then
                        hasNameSpace = True

                    End If

                    folderPath = folderPath.Replace("\\", "\")

                    If hasNameSpace Then
                        folderPath = "\" & folderPath

                    End If

                    ' Make sure this full path is valid
                    lineNumber = 328
                    AttachmentSavePro.AttachmentSaveProShared.GlobalShared.WriteToLog("ProcessNow", "Include Mailbox Name Path: " & folderPath)
                    YSUtil_MakeFullPath(folderPath)

                Else

                    ' Use the original mailbox prefix
                    folderPath = mailBoxPrefix

                End If

                lineNumber = 34
                olItems = olFolder.Items

                lineNumber = 35
                ' Minimum 1 matches the first value of saved. A folder with 5 items gets Maximum 5
                ' and saved runs 1 to 5. With 0 or 1 items Maximum is 2, which stays above
                ' Minimum.
                ProgressBar1.Minimum = 1

                lineNumber = 36
                If olItems.Count > 1 Then
                    ProgressBar1.Maximum = olItems.Count

                Else
                    ProgressBar1.Maximum = 2

                End If

                saved = 1
                lblFolder.Text = olFolder.Name
                Application.DoEvents()

                Dim isSentItems As Boolean = False
                ' An exact, case-sensitive compare with the display name; the result is only
                ' written to the log below.
                If olFolder.Name = "Sent Items" Then
                    isSentItems = True
                End If

                AttachmentSavePro.AttachmentSaveProShared.GlobalShared.WriteToLog("ProcessNow", "Folder Name: " & olFolder.Name)
                AttachmentSavePro.AttachmentSaveProShared.GlobalShared.WriteToLog("ProcessNow", "Processing Sent Items: " & isSentItems)

                lineNumber = 37
                ' Items are visited from last to first through GetLast and GetPrevious. An empty
                ' folder returns Nothing here, so the loop body never runs.
                olItem = olItems.GetLast

                lineNumber = 38
                Do While Not olItem Is Nothing

                    lineNumber = 39
                    ProgressBar1.Value = saved

                    lineNumber = 40

                    Dim olItemTypeName As String = OutlookTypeName(olItem)

                    Dim ruleMatchesThisItem As Boolean
                    ' The rule decides each match itself; a matching item is saved unless its type
                    ' name is "StorageItem".
                    ruleMatchesThisItem = theRule.IsAMatch(olItem)

                    If ruleMatchesThisItem Then

                        ' DO NOT do anything to contact items, Outlook Today cards, etc...
                        If olItemTypeName <> "StorageItem" Then

                            saveResult = theRule.SaveEmailAndAttachments(m_langStrings, olItem)
                        End If

                    End If

                    '' Leash to prevent hogging
                    Application.DoEvents()

                    ' The item's COM object is released before the next one is fetched, so each
                    ' pass holds at most one item.
                    YSUtil_DestroyComObject(olItem)
                    olItem = Nothing

                    lineNumber = 42
                    olItem = olItems.GetPrevious

                    lineNumber = 44
                    saved += 1

                    ' Exit While leaves the outer folder loop straight from inside this Do loop,
                    ' so a cancel skips the remaining items and folders and goes to the end-of-run
                    ' steps.
                    If Not m_keepGoing Then
                        ' Leave the folder loop if the user clicks 'cancel'
                        Exit While
                    End If

                Loop

                lineNumber = 46
                olItems = Nothing
                olFolder = Nothing

            End If

            If Not m_keepGoing Then
                ' Exit the 'for' loop
                ' If the user clicks 'cancel'
                Exit While
            End If

        End While

        ' Reached both after the last folder and after a cancel, so the "Processing complete" box
        ' also appears when the user cancelled.
        sFolders.Dispose()

        lblFolder.Text = "Done"
        Application.DoEvents()

        MsgBox("Processing complete", , "Attachment Save Processing Status")
        ' Disabling Cancel re-enables Process Now and the folder pickers through
        ' cmdCancel_EnabledChanged.
        cmdCancel.Enabled = False

        olNS = Nothing
        m_saveManager = Nothing
        olItem = Nothing
        olItems = Nothing

        m_engine.YSSendMessageToModule("EngineQueue", "AttachmentSavePro; Status:Ready")

        Exit Sub

Bye:

        ' Change to ready
        If Not m_engine Is Nothing Then m_engine.YSSendMessageToModule("EngineQueue", "AttachmentSavePro; Status:Ready")

        ' lineNumber holds the last stage reached, so the box shows roughly where the run stopped.
        YSUtil_MsgBox("Error occurred.  LastLineNumber: " & lineNumber & ";  Reason: " & Err.Description, , "ProcessNow")

        ' Disabling Cancel here restores the buttons after an error as well.
        cmdCancel.Enabled = False

        m_saveManager = Nothing

    End Sub

    ''' <summary>
    ''' Finds the rule whose Tag equals ruleName, or makes a new one, and shows it in frmEditRule.
    ''' The rule list is saved only when the editor reports OK. Nothing happens when rules.Load
    ''' returns False.
    ''' </summary>
    Private Sub EditButtonRule(ByVal ruleName As String)

        On Error GoTo Bye

        Dim rules As AttachmentSavePro.AttachmentSaveProShared.CRules
        Dim rule As AttachmentSavePro.AttachmentSaveProShared.CRule
        Dim index As Integer
        Dim found As Boolean
        Dim isNew As Boolean
        Dim editForm As frmEditRule
        Dim result As System.Windows.Forms.DialogResult

        rules = New AttachmentSavePro.AttachmentSaveProShared.CRules

        If rules.Load("") Then

            rule = Nothing
            isNew = False
            found = False

            ' A linear search; the first rule with a matching Tag wins, and rule is reset to
            ' Nothing after each miss so it holds a value only when found.
            For index = 0 To rules.Count() - 1
                rule = rules.Item(index)

                If rule.Tag = ruleName Then
                    found = True
                    Exit For
                End If

                rule = Nothing
            Next

            If Not found Then
                ' Create a new rule for this button
                rule = New AttachmentSavePro.AttachmentSaveProShared.CRule
                rule.Enabled = True
                ' The new id is one more than the rule count; with 3 stored rules the new rule
                ' gets id 4.
                rule.RuleId = rules.Count() + 1
                rule.Tag = ruleName
                isNew = True
            End If

            AttachmentSavePro.AttachmentSaveProShared.GlobalShared.WriteToLog("EditButtonRule", "Rule: " & rule.Tag & "; IsNew: " & isNew)

            editForm = New frmEditRule
            editForm.LangStrings = m_langStrings
            editForm.Engine = Engine
            editForm.Rule = rule
            editForm.RuleIsNew = isNew

            result = editForm.ShowDialog()

            ' Either the dialog's own result or the editor's Result property being OK counts as
            ' acceptance.
            If result = System.Windows.Forms.DialogResult.OK Or editForm.Result = MsgBoxResult.Ok Then
                ' A new rule joins the list only on acceptance, so cancelling the editor leaves
                ' the stored rules unchanged.
                If isNew Then
                    rules.Add(rule)
                End If

                rule.DateModified = Now
                rules.Save("")
            End If
            ' The editor was shown modally, so it is disposed here whether or not it was accepted.
            editForm.Dispose()

        End If

        Exit Sub

Bye:
        YSUtil_MsgBox("Error occurred.  Reason: " & Err.Description, , "AttachmentSaveProProp.EditButtonRule")

    End Sub

End Class
