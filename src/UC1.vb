' A settings page, created by a host through its ProgId and the IModulePropAPI interface, holds
' three check-box options and buttons that open the rule and processing forms. On Load, the page
' fills the check boxes from the registry through LoadValues while m_initializing is set, so those
' changes do not mark it dirty. After that, each check-box change goes through SetDirty, which
' raises m_isDirty and notifies the host, and Apply writes the values back and clears the flag.
' The host passed to SetHost is late bound and supplies Engine, OutlookApplication and
' OnStatusChange, so it must be set before any button that reads it is clicked. Backup and restore
' pick an XML file through the file dialogs and copy the rule list between that file and the
' default rule store.
Imports Microsoft.VisualBasic.ApplicationServices
Imports ElnetoShared.GlobalConstants
Imports ElnetoShared.CYSUtil
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Math
Imports Microsoft.VisualBasic.FileIO
Imports System.Runtime.CompilerServices.RuntimeHelpers
Imports Microsoft.Office.Interop
Imports C1.Win.C1Input
Imports Microsoft.Office.Interop.Outlook
Imports System.Collections.Generic

Imports AttachmentSavePro.AttachmentSaveProShared

<System.Runtime.InteropServices.ProgId("UC1_NET.UC1")> Public Class UC1
    Inherits UserControl
    Implements ElnetoInterfaceEngine.IModulePropAPI

    ''' <summary>
    ''' Late-bound host, Nothing until SetHost runs. Its members are resolved at run time, so a host
    ''' without Engine, OutlookApplication or OnStatusChange raises an error only when that member
    ''' is called.
    ''' </summary>
    Private m_host As Object
    ''' <summary>
    ''' Raised only by SetDirty; cleared by Load, SetHost and a successful Apply, and reported
    ''' through the Dirty property.
    ''' </summary>
    Private m_isDirty As Boolean
    ''' <summary>
    ''' While True, SetDirty ignores changes, so check boxes set in code during loading do not count
    ''' as user edits.
    ''' </summary>
    Private m_initializing As Boolean
    Private m_manualSetting As Boolean
    Private m_lastHotHelp As String
    Private m_errorState As String
    Private m_helpTexts As Dictionary(Of String, String)
    ''' <summary>
    ''' Filled once in the Load handler and handed to the rule editor and the rules grid, so those
    ''' forms opened before Load would get Nothing.
    ''' </summary>
    Private m_langStrings As Dictionary(Of String, String)
    Private m_hotkeyKeystroke As HookLibrary.KeyStroke

    Private m_needToWarn As Boolean


    Private m_exceptionMoveFolderEntryId As String
    Private m_exceptionMoveFolderStoreId As String

    Private Declare Function GetActiveWindow Lib "user32" () As Int32

    '--------------------------------------------------------------------
    ' if any value changes here, set the dirty flag
    '--------------------------------------------------------------------
    Private Sub SetDirty()
        On Error GoTo DoError
        ' Changes are counted only outside initialization, and the host is notified only if one
        ' has been set.
        If (m_initializing = False) Then
            m_isDirty = True
            If (IsNothing(m_host) = False) Then
                ' Late-bound call; if the host lacks this member, the error ends in the message
                ' box below instead of propagating.
                m_host.OnStatusChange()                 ' tell DLGVIEW host that something changed
            End If
        End If
        Return
DoError:
        YSUtil_MsgBox("Error occurred.  Reason: " & Err.Description, MsgBoxStyle.OkOnly, "AttachmentSavePro.SetDirty")
    End Sub

    ''' <summary>
    ''' Each of the three option check boxes marks the page dirty the same way.
    ''' </summary>
    Private Sub chkPromptBeforeFolderSaveWanted_CheckedChanged(sender As Object, e As EventArgs) Handles chkPromptBeforeFolderSaveWanted.CheckedChanged
        SetDirty()
    End Sub

    Private Sub chkExceptionSuppressWarningsWanted_CheckedChanged(sender As Object, e As EventArgs) Handles chkExceptionSuppressWarningsWanted.CheckedChanged
        SetDirty()
    End Sub

    Private Sub chkExceptionsSuppressSuccessPromptsWanted_CheckedChanged(sender As Object, e As EventArgs) Handles chkExceptionsSuppressSuccessPromptsWanted.CheckedChanged
        SetDirty()
    End Sub

    Private Sub UserControl_Show() Handles MyBase.Load
        On Error GoTo DoError
        Dim iStep As Integer
        ' The flag must be raised before LoadValues sets Checked, because each Checked change
        ' fires a CheckedChanged handler that calls SetDirty.
        m_initializing = True
        m_isDirty = False
        YSUtil_SetTheme(Me)
        iStep = 2
        vsIndexTab1.SelectedIndex = 0
        iStep = 4
        YSUtil_LoadLanguageStrings(m_langStrings, "AttachmentSavePro")
        iStep = 6
        iStep = 8
        iStep = 10
        ' iStep records the last step reached, so a failure inside LoadValues's own handler is
        ' shown there, while one escaping here is reported as step 10.
        LoadValues()
        iStep = 14
        vsIndexTab1.SelectedIndex = 0
        vsIndexTab1.ScrollToSelectedTab()
        ' Dirty is cleared again and initialization is ended last, so only later user edits mark
        ' the page dirty.
        m_isDirty = False
        m_initializing = False
        Return
DoError:
        YSUtil_MsgBox("Error occurred at line " & CStr(iStep) & ".  Reason: " & Err.Description, MsgBoxResult.Ok, "AttachmentSavePro.Show")
    End Sub

    ''' <summary>
    ''' The flags bracket the assignment so setting a new host never leaves the page dirty.
    ''' </summary>
    Public Sub SetHost(ByRef theHost As Object) Implements ElnetoInterfaceEngine.IModulePropAPI.SetHost
        m_initializing = True
        m_host = theHost
        m_isDirty = False
        m_initializing = False
    End Sub

    Public ReadOnly Property Dirty() As Boolean Implements ElnetoInterfaceEngine.IModulePropAPI.Dirty
        Get
            Return m_isDirty
        End Get
    End Property

    Public WriteOnly Property Enabled() As Boolean Implements ElnetoInterfaceEngine.IModulePropAPI.Enabled
        Set(ByVal Value As Boolean)
            On Error GoTo DoError
            Dim iStep As Integer
            Dim ctrl As Object

            iStep = 2
            ' Only the direct children in Me.Controls are set, each through a late-bound Enabled
            ' call.
            For Each ctrl In Me.Controls
                ctrl.Enabled = Value
            Next

            Exit Property

DoError:
            YSUtil_MsgBox("Error occurred at line " & CStr(iStep) & ".  Reason: " & Err.Description, MsgBoxResult.Ok, "AttachmentSavePro.Enabled")
        End Set
    End Property

    Public Sub Apply() Implements ElnetoInterfaceEngine.IModulePropAPI.Apply
        On Error GoTo DoError
        ' Values are stored as the strings "True" or "False" under the section AttachmentSavePro,
        ' with key names that must match those read in LoadValues.
        SaveSetting(YSUtil_GetAppTitle(), "AttachmentSavePro", "PromptBeforeFolderSaveWanted", CStr(chkPromptBeforeFolderSaveWanted.Checked))
        SaveSetting(YSUtil_GetAppTitle(), "AttachmentSavePro", "ExceptionSuppressWarningsWanted", CStr(chkExceptionSuppressWarningsWanted.Checked))
        SaveSetting(YSUtil_GetAppTitle(), "AttachmentSavePro", "ExceptionSuppressSuccessWanted", CStr(chkExceptionsSuppressSuccessPromptsWanted.Checked))
        ' Reached only if all three writes succeed; after an error the page stays dirty and the
        ' host is not told of the save.
        m_isDirty = False
        Exit Sub
DoError:
        YSUtil_MsgBox("Error occurred. Reason: " & Err.Description, MsgBoxStyle.OkOnly, "AttachmentSavePro.Apply")
    End Sub

    '--------------------------------------------------------------------
    ' read the configuration settings
    '--------------------------------------------------------------------
    Public Sub LoadValues() Implements ElnetoInterfaceEngine.IModulePropAPI.LoadValues
        On Error GoTo DoError
        Dim iStep As Integer

        ' A missing key defaults to "False", so CBool yields False. A stored value CBool cannot
        ' convert jumps to the handler and leaves the remaining check boxes as they were.
        chkExceptionsSuppressSuccessPromptsWanted.Checked = CBool(GetSetting(YSUtil_GetAppTitle(), "AttachmentSavePro", "ExceptionSuppressSuccessWanted", CStr(False)))
        chkExceptionSuppressWarningsWanted.Checked = CBool(GetSetting(YSUtil_GetAppTitle(), "AttachmentSavePro", "ExceptionSuppressWarningsWanted", CStr(False)))
        chkPromptBeforeFolderSaveWanted.Checked = CBool(GetSetting(YSUtil_GetAppTitle(), "AttachmentSavePro", "PromptBeforeFolderSaveWanted", CStr(False)))

        vsIndexTab1.SelectedIndex = 0
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Exit Sub
DoError:
        YSUtil_MsgBox("Error occurred.  Reason: " & Err.Description & "  LastLineNumber: " & CStr(iStep), MsgBoxStyle.OkOnly, "AttachmentSavePro.LoadValues")
    End Sub

    ''' <summary>
    ''' Every message, known or not, returns "ok" unless a case below changes it, so callers testing
    ''' configuration must compare with "yes".
    ''' </summary>
    Public Function SendPropMessage(ByRef theMessage As String, ByRef theData As String) As String Implements ElnetoInterfaceEngine.IModulePropAPI.SendPropMessage
        Dim sRetVal As String
        '---------------------------------------------------------------
        ' this would be used to clean up help text when new one arrives
        '---------------------------------------------------------------
        sRetVal = "ok"
        Select Case theMessage
            Case "ResetHelpText"
                m_lastHotHelp = ""
            Case "ModuleConfiguredCorrectly"
                ' A missing SavePath defaults to "", which leaves the result as "ok".
                Dim sSavePath As String = GetSetting(YSUtil_GetAppTitle(), "AttachmentSavePro", "SavePath", "")
                ' "yes" is returned only when SavePath holds more than whitespace.
                If Trim(sSavePath) <> "" Then
                    sRetVal = "yes"
                End If
        End Select
        Return sRetVal
    End Function

    ''' <summary>
    ''' These tag strings are used both to find an existing rule and to choose which save option a
    ''' new rule turns on, so they must match the literals in EditButtonRule exactly.
    ''' </summary>
    Private Sub cmdEditToolbarButtonSaveAttachments_Click(sender As Object, e As EventArgs) Handles cmdEditToolbarButtonSaveAttachments.Click
        EditButtonRule("Save Attachments (toolbar button)")
    End Sub

    Private Sub cmdEditToolbarButtonSaveEmails_Click(sender As Object, e As EventArgs) Handles cmdEditToolbarButtonSaveEmails.Click
        EditButtonRule("Save Emails (toolbar button)")
    End Sub

    ''' <summary>
    ''' Loads the rule list from its default location, finds the first rule whose Tag equals
    ''' ruleName or builds a new one, and lets the user edit it in a modal form. If Load returns
    ''' False, nothing is shown.
    ''' </summary>
    Private Sub EditButtonRule(ruleName As String)
        On Error GoTo DoError
        Dim ruleList As CRules
        Dim rule As CRule
        Dim i As Integer
        Dim ruleIsNew As Boolean
        Dim ruleOK As Boolean
        Dim EditRuleForm As frmEditRule
        Dim dr As System.Windows.Forms.DialogResult
        Dim iStep As Integer = 2

        ruleList = New CRules
        If ruleList.Load("") Then

            rule = Nothing
            ruleIsNew = False
            ruleOK = False
            For i = 0 To ruleList.Count() - 1
                rule = ruleList.Item(i)
                If rule.Tag = ruleName Then
                    ruleOK = True
                    Exit For
                End If
                ' Cleared on each non-matching pass so that, when no rule matches, rule is Nothing
                ' after the loop and a new rule is built.
                rule = Nothing
            Next
            If ruleOK = False Then
                rule = New CRule
                rule.Enabled = True
                ' The new rule's id is one past the current count; with 5 rules loaded it gets 6.
                rule.RuleId = ruleList.Count() + 1
                rule.Tag = ruleName
                ' Only these two tags turn on a save option; any other name yields a new rule with
                ' neither option set.
                If ruleName = "Save Attachments (toolbar button)" Then
                    rule.SaveOptionsSaveAttachmentsWanted = True
                ElseIf ruleName = "Save Emails (toolbar button)" Then
                    rule.SaveOptionsSaveEmailsWanted = True
                End If
                ruleIsNew = True
            End If

            GlobalShared.WriteToLog("EditButtonRule", "Rule: " & rule.Tag & "; IsNew: " & CStr(ruleIsNew))

            EditRuleForm = New frmEditRule
            EditRuleForm.LangStrings = m_langStrings
            EditRuleForm.Engine = m_host.Engine
            EditRuleForm.Rule = rule
            EditRuleForm.RuleIsNew = ruleIsNew
            dr = EditRuleForm.ShowDialog()
            ' The edit counts as accepted if either the dialog result or the form's own Result
            ' reports OK. Or evaluates both sides.
            If dr = Windows.Forms.DialogResult.OK Or EditRuleForm.Result = MsgBoxResult.Ok Then
                If ruleIsNew Then
                    ' A new rule joins the list only on acceptance, so cancelling leaves the
                    ' stored list untouched; an accepted existing rule is saved in place.
                    ruleList.Add(rule)
                End If
                ruleList.Save("")
            End If
            ' A form shown with ShowDialog is not disposed on close, so it is disposed here.
            EditRuleForm.Dispose()


        End If

        Return
DoError:
        YSUtil_MsgBox("Error occurred.  Reason: " & Err.Description, MsgBoxStyle.OkOnly, "AttachmentSaveProProp.EditButtonRule")
    End Sub

    ''' <summary>
    ''' No error handler here: an unset host makes m_host.Engine throw to the caller. The grid opens
    ''' modeless, and dropping the local reference does not close it.
    ''' </summary>
    Private Sub cmdShowRules_Click(sender As Object, e As EventArgs) Handles cmdShowRules.Click
        Dim rulesForm As frmGridRules
        rulesForm = New frmGridRules()
        rulesForm.LangStrings = m_langStrings
        rulesForm.Engine = m_host.Engine
        rulesForm.Show()
        rulesForm = Nothing
    End Sub

    Private Sub cmdBackup_Click(sender As Object, e As EventArgs) Handles cmdBackup.Click
        On Error GoTo DoError

        Dim savePath As String
        ' The suggested file name carries today's date as year-month-day; SaveAsXML returns "" on
        ' cancel, which skips the backup.
        savePath = SaveAsXML(YSUtil_GetAppDataFolder(False) & "AttachmentSavePro - Backup - " & DateTime.Today.ToString("yyyy-MM-dd") & ".xml")
        If savePath <> "" Then
            Dim rules As CRules = New CRules
            ' Rules are read from the default store and written to the chosen file; success is
            ' only logged, while failures are shown to the user.
            If rules.Load("") Then
                If rules.Save(savePath) Then
                    GlobalShared.WriteToLog("cmdBackup.Click", "Successfully backed up " & CStr(rules.Count()) & " Attachment Save Pro rules")

                Else
                    MsgBox("Warning: Could not backup the rules. Please try with a different folder or file name.", MsgBoxStyle.OkOnly, "Attachment Save Pro")
                End If
            Else
                MsgBox("Could not load the rules.", MsgBoxStyle.OkOnly, "Attachment Save Pro")
            End If

        End If
        Return
DoError:
        YSUtil_MsgBox("Error occurred.  Reason: " & Err.Description, MsgBoxResult.Ok, "AttachmentSaveProProp.cmdBackup")
    End Sub

    ''' <summary>
    ''' Shows the save dialog and returns the chosen full path, or "" on cancel or error. The start
    ''' folder is the last folder remembered under SaveAsMRUPath, which LoadFromXML shares, or else
    ''' the folder of savePath; savePath itself is not changed.
    ''' </summary>
    Function SaveAsXML(ByRef savePath As String) As String
        On Error GoTo DoError
        SaveAsXML = ""

        Dim savedPath As String = GetSetting(YSUtil_GetAppTitle(), "AttachmentSavePro", "SaveAsMRUPath", "")
        Dim folderName As String = Path.GetDirectoryName(savePath)
        Dim fileName As String = Path.GetFileName(savePath)

        Dim theFilter As String = "All Files (*.xml)|*.xml"

        SaveFileDialog1.AddExtension = True
        SaveFileDialog1.AutoUpgradeEnabled = True
        SaveFileDialog1.CheckPathExists = True
        SaveFileDialog1.DefaultExt = "xml"
        SaveFileDialog1.FileName = fileName
        SaveFileDialog1.Filter = theFilter
        SaveFileDialog1.Title = "Choose where to save the backup file"

        If savedPath <> "" Then
            SaveFileDialog1.InitialDirectory = savedPath
        Else
            SaveFileDialog1.InitialDirectory = folderName
        End If

        Dim chosenValue As Windows.Forms.DialogResult = SaveFileDialog1.ShowDialog()

        If chosenValue = Windows.Forms.DialogResult.OK Then
            SaveAsXML = SaveFileDialog1.FileName
            ' The folder is remembered only when the user confirms, so a cancelled dialog keeps
            ' the previous choice.
            savedPath = Path.GetDirectoryName(SaveFileDialog1.FileName)
            SaveSetting(YSUtil_GetAppTitle(), "AttachmentSavePro", "SaveAsMRUPath", savedPath)
        End If
        Exit Function

DoError:
        SaveAsXML = ""
        MsgBox("Error occurred.  Reason: " & Err.Description, MsgBoxStyle.OkOnly, "AttachmentSaveProProp.SaveAsXML")
    End Function

    ''' <summary>
    ''' Reads the rules from the chosen backup file, then writes them to the default store with
    ''' Save(""), and reports the restored count.
    ''' </summary>
    Private Sub cmdRestore_Click(sender As Object, e As EventArgs) Handles cmdRestore.Click
        On Error GoTo DoError

        Dim savePath As String
        savePath = LoadFromXML(YSUtil_GetAppDataFolder(False) & "AttachmentSaveProRules.xml")

        If savePath <> "" Then
            GlobalShared.WriteToLog("RibbonButtonRestore", "Restore requested of " & savePath)
            Dim rules As CRules = New CRules
            If rules.Load(savePath) Then
                ' resave the individual rules since if we changed any property setter
                ' in the class the individual rule save operation could break
                If rules.Save("") = False Then
                    MsgBox("Could not save the rules.", MsgBoxStyle.OkOnly, "Attachment Save Pro")
                Else
                    MsgBox("Successfully restored " & CStr(rules.Count()) & " rules.", MsgBoxStyle.OkOnly, "Attachment Save Pro")
                End If
            Else
                MsgBox("Warning: Could not restore the rules. Please try with a different file.", MsgBoxStyle.OkOnly, "Attachment Save Pro")
            End If
        End If

        Return
DoError:
        YSUtil_MsgBox("Error occurred.  Reason: " & Err.Description, MsgBoxResult.Ok, "XQZ.RibbonButtonRestore")
    End Sub

    ''' <summary>
    ''' Mirrors SaveAsXML with the open dialog: returns the chosen path or "", and updates the
    ''' shared remembered folder only on OK.
    ''' </summary>
    Function LoadFromXML(ByVal suggestedPath As String) As String
        On Error GoTo DoError
        LoadFromXML = ""

        Dim savedPath As String = GetSetting(YSUtil_GetAppTitle(), "AttachmentSavePro", "SaveAsMRUPath", "")
        Dim folderName As String = Path.GetDirectoryName(suggestedPath)
        Dim fileName As String = Path.GetFileName(suggestedPath)

        Dim theFilter As String = "All Files (*.xml)|*.xml"

        OpenFileDialog1.AddExtension = True
        OpenFileDialog1.AutoUpgradeEnabled = True
        OpenFileDialog1.CheckPathExists = True
        OpenFileDialog1.DefaultExt = "xml"
        OpenFileDialog1.FileName = fileName
        OpenFileDialog1.Filter = theFilter
        OpenFileDialog1.Title = "Choose the backup rules file to restore"

        If savedPath <> "" Then
            OpenFileDialog1.InitialDirectory = savedPath
        Else
            OpenFileDialog1.InitialDirectory = folderName
        End If

        Dim chosenValue As Windows.Forms.DialogResult = OpenFileDialog1.ShowDialog()

        If chosenValue = Windows.Forms.DialogResult.OK Then
            LoadFromXML = OpenFileDialog1.FileName
            savedPath = Path.GetDirectoryName(OpenFileDialog1.FileName)
            SaveSetting(YSUtil_GetAppTitle(), "AttachmentSavePro", "SaveAsMRUPath", savedPath)
        End If
        Exit Function

DoError:
        LoadFromXML = ""
        MsgBox("Error occurred.  Reason: " & Err.Description, MsgBoxStyle.OkOnly, "XQZ.LoadFromXML")
    End Function


    Private Sub cmdProcessNow_Click(sender As Object, e As EventArgs) Handles cmdProcessNow.Click
        On Error GoTo DoError

        ' Apply runs first so the current check-box values are written to the settings before the
        ' form runs.
        Apply()

        Dim processForm As New frmProcessNow
        processForm.OutlookApplication = m_host.OutlookApplication
        processForm.Engine = m_host.Engine
        processForm.ShowDialog()
        processForm.Dispose()
        Return
DoError:
        YSUtil_MsgBox("Error occurred.  Reason: " & Err.Description, MsgBoxStyle.OkOnly, "AttachmentSaveProProp.cmdProcessNow.Click")
    End Sub

    ''' <summary>
    ''' Same sequence as Process Now but without an error handler, so a missing host or a failing
    ''' form throws to the caller.
    ''' </summary>
    Private Sub cmdFixNow_Click(sender As Object, e As EventArgs) Handles cmdFixNow.Click

        Apply()

        Dim fixForm As New frmFixNow
        fixForm.OutlookApplication = m_host.OutlookApplication
        fixForm.Engine = m_host.Engine

        fixForm.ShowDialog()
        fixForm.Dispose()
    End Sub

    ''' <summary>
    ''' Unlike the other three action buttons, this one does not call Apply, so unsaved check-box
    ''' changes are not written before the form runs.
    ''' </summary>
    Private Sub cmdUpdateNow_Click(sender As Object, e As EventArgs) Handles cmdUpdateNow.Click
        Dim updateForm As New frmUpdateNow
        updateForm.OutlookApplication = m_host.OutlookApplication
        updateForm.Engine = m_host.Engine

        updateForm.ShowDialog()
        updateForm.Dispose()
    End Sub

    Private Sub cmdUndo_Click(sender As Object, e As EventArgs) Handles cmdUndo.Click
        ' Apply runs first here too, and any error is left to the caller because this handler has
        ' no error handler.
        Apply()
        Dim undoForm As New frmUndo
        undoForm.OutlookApplication = m_host.OutlookApplication
        undoForm.Engine = m_host.Engine
        undoForm.ShowDialog()
        undoForm.Dispose()
    End Sub
End Class
