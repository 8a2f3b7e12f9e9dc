' Holds the state of a Windows Forms dialog that edits one rule: its input controls, references to
' the engine and to Outlook, the rule with a flag for whether it is new, a string-keyed folder
' lookup, several status flags and an AllDone event for listeners.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmEditRule
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cmdSaveOptionsRootSaveFolder As C1.Win.C1Input.C1Button
    Friend WithEvents txtSaveOptionsRootSaveFolder As C1.Win.C1Input.C1TextBox
    Friend WithEvents C1SuperLabel5 As C1.Win.C1SuperTooltip.C1SuperLabel
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents chkIncludeMailboxName As CheckBox
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents chkSaveOptionsSaveOLEAttachments As System.Windows.Forms.CheckBox

    Private m_engine As ElnetoInterfaceEngine.IEngineAPI
    ' pointer to the engine created in the core library

    Private m_olApp As Microsoft.Office.Interop.Outlook.Application
    ' reference to the Outlook application class

    Private m_langStrings As Dictionary(Of String, String)

    Private m_rule As AttachmentSavePro.AttachmentSaveProShared.CRule

    Private m_ruleIsNew As Boolean

    ''' <summary>
    ''' Dictionary keys are unique, so each string key maps to at most one CFolder.
    ''' </summary>
    Private m_synchronizeFolderList As Dictionary(Of String, ElnetoShared.CFolder)
    ' the list of top-level folders visible

    Private m_justDisabledTheRule As Boolean
    Private m_initializing As Boolean
    Private m_result As MsgBoxResult
    Private m_warningPromptWanted As Boolean
    Private m_saving As Boolean
    Private m_formClosing As Boolean

    Public Event AllDone As AllDoneEventHandler

    ''' <summary>
    ''' The user32 call takes no arguments and returns the handle of the active window attached to
    ''' the calling thread's message queue, or zero when there is none.
    ''' </summary>
    Private Declare Ansi Function GetActiveWindow Lib "user32" () As Integer

End Class
