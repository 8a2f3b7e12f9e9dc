Option Strict Off
Option Explicit On

Imports System.Globalization
Imports System.Reflection
Imports System.Xml.Linq

''' <summary>
''' One save rule: which folders it watches, which mails it matches (Conditions), how it saves
''' them (SaveOptions) and what it does afterwards (Actions). This part holds the settings, their
''' XML form and the grid's summaries; CRule.Process.vb holds the matching and saving.
''' A new CRule carries the defaults the rule editor expects (see each property).
''' </summary>
Partial Public Class CRule

    ''' <summary>Read/write status given to saved attachments. Stored as its number.</summary>
    Public Enum ReadWriteStatus
        DONT_CHANGE = 0
        READ_ONLY = 1
        READ_WRITE = 2
    End Enum

    ''' <summary>What happens to the mail's read mark after processing. Stored as its number.</summary>
    Public Enum ReadStatus
        LEAVE_MARK_AS_READ_ALONE = 0
        KEEP_UNREAD = 1
    End Enum

    Private m_tag As String = ""

    ''' <summary>The extension of each SaveOptionsEmailFormat (= OlSaveAsType value).</summary>
    Friend Shared ReadOnly EmailExtensions() As String = {".txt", ".rtf", ".oft", ".msg", ".docx", ".html"}

#Region "General"

    ''' <summary>Id of the rule; 0, 1 and 2 are the button rules. Not copied by CopyRuleTo.</summary>
    Public Property RuleId As Integer
    Public Property Enabled As Boolean = True

    ''' <summary>The rule's name. Never Nothing.</summary>
    Public Property Tag As String
        Get
            Return m_tag
        End Get
        Set(value As String)
            m_tag = If(value, "")
        End Set
    End Property

    Public Property DateCreated As Date
    Public Property DateModified As Date
    ''' <summary>Date.MinValue means the rule has never run.</summary>
    Public Property DateLastUsed As Date

    ''' <summary>The folders the rule watches; an empty list on a new rule.</summary>
    Public Property MonitoredFolderList As COutlookFolders = New COutlookFolders

    ''' <summary>
    ''' Set by CSaveItem's Rule setter; SaveEmailAndAttachments hands its work to it. Not stored.
    ''' </summary>
    Friend Property SaveManager As CSaveItem

#End Region

#Region "Conditions"

    ''' <summary>True: every mail matches; False: only mails matching the chosen conditions.</summary>
    Public Property ConditionTypeAllWanted As Boolean = True
    Public Property ConditionTypeSubjectWanted As Boolean
    Public Property ConditionSubjectValue As String = ""
    Public Property ConditionTypeToWanted As Boolean
    Public Property ConditionToValue As String = ""
    Public Property ConditionTypeSenderAddressWanted As Boolean
    Public Property ConditionSenderAddressValue As String = ""
    Public Property ConditionTypeSenderNameWanted As Boolean
    Public Property ConditionSenderNameValue As String = ""
    Public Property ConditionTypeFilenameWanted As Boolean
    Public Property ConditionFilenameValue As String = ""
    Public Property ConditionTypeAttachmentSizeWanted As Boolean
    ''' <summary>Size in KB.</summary>
    Public Property ConditionAttachmentSizeValue As String = ""
    ''' <summary>"Greater" or "Less".</summary>
    Public Property ConditionAttachmentSizeQuantifierValue As String = "Greater"
    Public Property ConditionTypeEmailAgeOverWanted As Boolean
    ''' <summary>Days.</summary>
    Public Property ConditionEmailAgeOverValue As String = "30"
    Public Property ConditionTypeEmailAgeUnderWanted As Boolean
    ''' <summary>Days.</summary>
    Public Property ConditionEmailAgeUnderValue As String = "30"

#End Region

#Region "Save options"

    Public Property SaveOptionsAutomaticRenameWanted As Boolean
    ''' <summary>
    ''' Pattern of a renamed file: %date% (received, yyyy-MM-dd), %sender%, %subject%, %filename%
    ''' (original name without extension); the original extension is always kept.
    ''' </summary>
    Public Property SaveOptionsRenamePattern As String = DefaultRenamePattern
    Public Const DefaultRenamePattern As String = "%date% %filename%"
    Public Property SaveOptionsRootSaveFolder As String = ""
    Public Property SaveOptionsMimicWanted As Boolean
    Public Property SaveOptionsIncludeMailboxNameWanted As Boolean
    Public Property SaveOptionsPromptForSaveLocationWanted As Boolean
    Public Property SaveOptionsSaveEmailsWanted As Boolean
    ''' <summary>Index in the editor's list: 0 .txt, 1 .rtf, 2 .oft, 3 .msg, 4 .docx, 5 .html.</summary>
    Public Property SaveOptionsEmailFormat As Integer = 3
    Public Property SaveOptionsSaveAttachmentsWanted As Boolean
    Public Property SaveOptionsRemoveAttachmentWanted As Boolean
    Public Property SaveOptionsAddURLWanted As Boolean
    Public Property SaveOptionsSaveOLEAttachments As Boolean
    ''' <summary>"Bottom" or "Top".</summary>
    Public Property SaveOptionsLinkLocation As String = "Bottom"
    Public Property SaveOptionsRetainPaperclipWanted As Boolean
    Public Property SaveOptionsExclusionList As String = ""
    Public Property SaveOptionsReadWriteStatus As ReadWriteStatus = ReadWriteStatus.DONT_CHANGE

#End Region

#Region "Actions"

    Public Property ActionsCategorySuccessfulWanted As Boolean
    Public Property ActionsCategoriesSuccessful As String = ""
    Public Property ActionsCategoryFailureWanted As Boolean
    Public Property ActionsCategoriesFailure As String = ""
    Public Property ActionsDeleteWanted As Boolean
    Public Property ActionsMoveToFolderWanted As Boolean
    ''' <summary>The target's FolderPath, for instance "\\Mailbox\Archive".</summary>
    Public Property ActionsMoveToFolderName As String = ""
    Public Property ActionsMoveToFolderEntryId As String = ""
    Public Property ActionsMoveToFolderStoreId As String = ""
    Public Property ActionsExecuteProgramWanted As Boolean
    Public Property ActionsExecuteCustomWanted As Boolean
    Public Property ActionsExecuteCustom As String = ""
    ''' <summary>"Copy" or "Move".</summary>
    Public Property ActionsExecuteBuiltInCommand As String = "Copy"
    Public Property ActionsExecuteBuiltInFolder As String = ""
    Public Property ActionsPostProcessEmail As ReadStatus = ReadStatus.LEAVE_MARK_AS_READ_ALONE

#End Region

#Region "Copy"

    ''' <summary>The rule's settings: every public read/write property but the folder list.</summary>
    Private Shared ReadOnly m_settings As PropertyInfo() =
        Array.FindAll(GetType(CRule).GetProperties(BindingFlags.Public Or BindingFlags.Instance),
                      Function(p) p.CanWrite AndAlso p.Name <> "MonitoredFolderList")

    ''' <summary>
    ''' Copies every setting of this rule, its dates and (as new objects) its folders to target.
    ''' The target keeps its own RuleId.
    ''' </summary>
    Public Sub CopyRuleTo(target As CRule)
        If target Is Nothing Then
            Exit Sub
        End If

        For Each setting As PropertyInfo In m_settings
            If setting.Name <> "RuleId" Then
                setting.SetValue(target, setting.GetValue(Me))
            End If
        Next
        target.MonitoredFolderList = FromXElement(ToXElement()).MonitoredFolderList
    End Sub

#End Region

#Region "XML"

    ''' <summary>
    ''' The rule as one &lt;rule&gt; element: a child element per property (named as the property;
    ''' Booleans "true"/"false", enums as numbers, dates in the round-trip "o" form) and
    ''' &lt;MonitoredFolderList&gt; with one &lt;folder Name EntryId StoreId FullPathName/&gt; per folder.
    ''' CRules.Save writes these inside &lt;rules&gt;; CRules.Load reads them back.
    ''' </summary>
    Public Function AsXML() As String
        Return ToXElement().ToString()
    End Function

    Friend Function ToXElement() As XElement
        Dim element As New XElement("rule")
        For Each setting As PropertyInfo In m_settings
            element.Add(New XElement(setting.Name, SettingText(setting.GetValue(Me))))
        Next

        Dim folders As New XElement("MonitoredFolderList")
        If Not MonitoredFolderList Is Nothing Then
            For i As Integer = 0 To MonitoredFolderList.Count - 1
                Dim folder As COutlookFolder = MonitoredFolderList.Item(i)
                folders.Add(New XElement("folder",
                    New XAttribute("Name", If(folder.Name, "")),
                    New XAttribute("EntryId", If(folder.EntryId, "")),
                    New XAttribute("StoreId", If(folder.StoreId, "")),
                    New XAttribute("FullPathName", If(folder.FullPathName, ""))))
            Next
        End If
        element.Add(folders)
        Return element
    End Function

    ''' <summary>
    ''' Reads a rule written by ToXElement. A missing or unreadable element leaves the property at
    ''' its default.
    ''' </summary>
    Friend Shared Function FromXElement(element As XElement) As CRule
        Dim rule As New CRule
        For Each setting As PropertyInfo In m_settings
            Dim child As XElement = element.Element(setting.Name)
            If Not child Is Nothing Then
                Dim value As Object = SettingValue(child.Value, setting.PropertyType)
                If Not value Is Nothing Then
                    setting.SetValue(rule, value)
                End If
            End If
        Next

        Dim folders As XElement = element.Element("MonitoredFolderList")
        If Not folders Is Nothing Then
            For Each folder As XElement In folders.Elements("folder")
                rule.MonitoredFolderList.Add(New COutlookFolder With {
                    .Name = AttributeText(folder, "Name"),
                    .EntryId = AttributeText(folder, "EntryId"),
                    .StoreId = AttributeText(folder, "StoreId"),
                    .FullPathName = AttributeText(folder, "FullPathName")})
            Next
        End If
        Return rule
    End Function

    Private Shared Function SettingText(value As Object) As String
        If TypeOf value Is Boolean Then
            Return If(CBool(value), "true", "false")
        ElseIf TypeOf value Is Date Then
            Return CDate(value).ToString("o", CultureInfo.InvariantCulture)
        ElseIf TypeOf value Is Integer OrElse TypeOf value Is [Enum] Then
            Return Convert.ToInt32(value).ToString(CultureInfo.InvariantCulture)
        End If
        Return If(CStr(value), "")
    End Function

    ''' <summary>The stored text as a value of the property's type; Nothing when it can't be read.</summary>
    Private Shared Function SettingValue(text As String, type As Type) As Object
        Dim number As Integer
        Dim day As Date
        If type Is GetType(String) Then
            Return text
        ElseIf type Is GetType(Boolean) Then
            Select Case text.Trim().ToLowerInvariant()
                Case "true", "1"
                    Return True
                Case "false", "0"
                    Return False
            End Select
        ElseIf type Is GetType(Date) Then
            If Date.TryParse(text, CultureInfo.InvariantCulture, DateTimeStyles.RoundtripKind, day) Then
                Return day
            End If
        ElseIf Integer.TryParse(text, NumberStyles.Integer, CultureInfo.InvariantCulture, number) Then
            Return If(type.IsEnum, [Enum].ToObject(type, number), number)
        End If
        Return Nothing
    End Function

    Private Shared Function AttributeText(element As XElement, name As String) As String
        Dim attribute As XAttribute = element.Attribute(name)
        Return If(attribute Is Nothing, "", attribute.Value)
    End Function

#End Region

#Region "Summaries for the rules grid"

    ''' <summary>The watched folders' paths (or names) joined by "; ", "(none)" without any.</summary>
    Public Function MonitoredFolderListAsText() As String
        Dim parts As New List(Of String)
        If Not MonitoredFolderList Is Nothing Then
            For i As Integer = 0 To MonitoredFolderList.Count - 1
                Dim folder As COutlookFolder = MonitoredFolderList.Item(i)
                If Not String.IsNullOrEmpty(folder.FullPathName) Then
                    parts.Add(folder.FullPathName)
                ElseIf Not String.IsNullOrEmpty(folder.Name) Then
                    parts.Add(folder.Name)
                End If
            Next
        End If
        If parts.Count = 0 Then
            Return "(none)"
        End If
        Return String.Join("; ", parts)
    End Function

    ''' <summary>
    ''' "All e-mails", or the chosen conditions joined by "; ", for instance
    ''' "Subject contains 'invoice'; attachment larger than 100 KB".
    ''' </summary>
    Public Function ConditionsAsText() As String
        If ConditionTypeAllWanted Then
            Return "All e-mails"
        End If

        Dim parts As New List(Of String)
        If ConditionTypeSubjectWanted Then parts.Add("subject contains '" & ConditionSubjectValue & "'")
        If ConditionTypeToWanted Then parts.Add("To or CC contains '" & ConditionToValue & "'")
        If ConditionTypeSenderAddressWanted Then parts.Add("sender address contains '" & ConditionSenderAddressValue & "'")
        If ConditionTypeSenderNameWanted Then parts.Add("sender name contains '" & ConditionSenderNameValue & "'")
        If ConditionTypeFilenameWanted Then parts.Add("file name contains '" & ConditionFilenameValue & "'")
        If ConditionTypeAttachmentSizeWanted Then
            parts.Add("attachment " & If(ConditionAttachmentSizeQuantifierValue = "Less", "smaller", "larger") &
                      " than " & ConditionAttachmentSizeValue & " KB")
        End If
        If ConditionTypeEmailAgeOverWanted Then parts.Add("older than " & ConditionEmailAgeOverValue & " days")
        If ConditionTypeEmailAgeUnderWanted Then parts.Add("newer than " & ConditionEmailAgeUnderValue & " days")

        If parts.Count = 0 Then
            Return "No conditions"
        End If
        Return Capitalized(String.Join("; ", parts))
    End Function

    ''' <summary>
    ''' What the rule does, joined by "; ", for instance
    ''' "Save attachments to C:\Saved\; move to \\Mailbox\Archive"; "Nothing" when it does nothing.
    ''' </summary>
    Public Function ActionsAsText() As String
        Dim parts As New List(Of String)
        Dim saved As New List(Of String)

        If SaveOptionsSaveEmailsWanted Then
            If SaveOptionsEmailFormat >= 0 AndAlso SaveOptionsEmailFormat < EmailExtensions.Length Then
                saved.Add("e-mails as " & EmailExtensions(SaveOptionsEmailFormat))
            Else
                saved.Add("e-mails")
            End If
        End If
        If SaveOptionsSaveAttachmentsWanted Then saved.Add("attachments")
        If saved.Count > 0 Then
            If SaveOptionsPromptForSaveLocationWanted Then
                parts.Add("save " & String.Join(" and ", saved) & " (asking where)")
            ElseIf SaveOptionsRootSaveFolder <> "" Then
                parts.Add("save " & String.Join(" and ", saved) & " to " & SaveOptionsRootSaveFolder)
            Else
                parts.Add("save " & String.Join(" and ", saved))
            End If
        End If
        If SaveOptionsRemoveAttachmentWanted Then parts.Add("remove attachments")
        If ActionsCategorySuccessfulWanted AndAlso IsCategory(ActionsCategoriesSuccessful) Then
            parts.Add("category '" & ActionsCategoriesSuccessful & "' when saved")
        End If
        If ActionsCategoryFailureWanted AndAlso IsCategory(ActionsCategoriesFailure) Then
            parts.Add("category '" & ActionsCategoriesFailure & "' on failure")
        End If
        If ActionsMoveToFolderWanted Then parts.Add("move to " & ActionsMoveToFolderName)
        If ActionsDeleteWanted Then parts.Add("delete")
        If ActionsExecuteProgramWanted Then
            If ActionsExecuteCustomWanted Then
                parts.Add("run " & ActionsExecuteCustom)
            Else
                parts.Add(LCase(ActionsExecuteBuiltInCommand) & " files to " & ActionsExecuteBuiltInFolder)
            End If
        End If
        If ActionsPostProcessEmail = ReadStatus.KEEP_UNREAD Then parts.Add("keep unread")

        If parts.Count = 0 Then
            Return "Nothing"
        End If
        Return Capitalized(String.Join("; ", parts))
    End Function

    Friend Shared Function IsCategory(value As String) As Boolean
        Return Not String.IsNullOrEmpty(value) AndAlso value <> "(none)"
    End Function

    Private Shared Function Capitalized(text As String) As String
        If String.IsNullOrEmpty(text) Then
            Return text
        End If
        Return Char.ToUpperInvariant(text(0)) & text.Substring(1)
    End Function

#End Region

End Class
