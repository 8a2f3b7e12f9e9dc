Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Xml.Linq
Imports ElnetoShared.CYSUtil

''' <summary>
''' The rule store: every rule, read from and written to an XML file (&lt;rules&gt; holding one
''' &lt;rule&gt; per rule, see CRule.AsXML). The store itself is FetchRulesLocation(); Backup and
''' Restore write and read the same format elsewhere.
''' </summary>
Public Class CRules

    Public Const SaveAttachmentsButtonTag As String = "Save Attachments (toolbar button)"
    Public Const SaveEmailsButtonTag As String = "Save Emails (toolbar button)"
    Public Const ProcessNowButtonTag As String = "Process Now (options button)"

    Private ReadOnly m_rules As New List(Of CRule)

    ''' <summary>Path of the rule store: AttachmentSaveProRules.xml in the add-in's data folder.</summary>
    Public Shared Function FetchRulesLocation() As String
        Return YSUtil_GetAppDataFolder(False) & "AttachmentSaveProRules.xml"
    End Function

    Public ReadOnly Property Count As Integer
        Get
            Return m_rules.Count
        End Get
    End Property

    ''' <summary>The rule at index (0-based), in the order of the file.</summary>
    Default Public ReadOnly Property Item(index As Integer) As CRule
        Get
            Return m_rules(index)
        End Get
    End Property

    ''' <summary>
    ''' Adds rule. A rule whose RuleId is already taken (callers number new rules Count + 1, which
    ''' repeats an id once a rule has been deleted) gets the next free id, so that Find and
    ''' RemoveByRuleId keep telling rules apart.
    ''' </summary>
    Public Sub Add(rule As CRule)
        If rule Is Nothing Then
            Exit Sub
        End If
        If Not Find(rule.RuleId) Is Nothing Then
            Dim highest As Integer = 0
            For Each existing As CRule In m_rules
                highest = Math.Max(highest, existing.RuleId)
            Next
            GlobalShared.WriteToLog("CRules.Add", "RuleId " & rule.RuleId & " is taken; using " & (highest + 1))
            rule.RuleId = highest + 1
        End If
        m_rules.Add(rule)
    End Sub

    ''' <summary>The rule with this RuleId, Nothing if there is none.</summary>
    Public Function Find(ruleId As Integer) As CRule
        For Each rule As CRule In m_rules
            If rule.RuleId = ruleId Then
                Return rule
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>Removes the rule with this RuleId, if there is one.</summary>
    Public Sub RemoveByRuleId(ruleId As Integer)
        Dim rule As CRule = Find(ruleId)
        If Not rule Is Nothing Then
            m_rules.Remove(rule)
        End If
    End Sub

    ''' <summary>
    ''' Reads the rules of path ("" = the store) into this collection, replacing what it held.
    ''' Returns False, leaving the collection as it was, when the file is missing or cannot be read.
    ''' When the store itself does not exist yet, it is started with the three button rules
    ''' (RuleIds 0, 1 and 2) and written.
    ''' </summary>
    Public Function Load(Optional path As String = "") As Boolean
        Dim isStore As Boolean = String.IsNullOrEmpty(path)
        Dim loaded As New List(Of CRule)

        If isStore Then
            path = FetchRulesLocation()
            If Not File.Exists(path) Then
                m_rules.Clear()
                m_rules.AddRange(DefaultRules())
                GlobalShared.WriteToLog("CRules.Load", "No rules file yet; starting " & path)
                If Not Save(path) Then
                    GlobalShared.WriteToLog("CRules.Load", "Could not write the new rules file " & path)
                End If
                Return True
            End If
        End If

        Try
            Dim document As XDocument = XDocument.Load(path)
            If document.Root Is Nothing OrElse document.Root.Name.LocalName <> "rules" Then
                GlobalShared.WriteToLog("CRules.Load", "Not a rules file: " & path)
                Return False
            End If
            For Each element As XElement In document.Root.Elements("rule")
                loaded.Add(CRule.FromXElement(element))
            Next
        Catch ex As Exception
            GlobalShared.WriteToLog("CRules.Load", "Could not read " & path & ": " & ex.Message)
            Return False
        End Try

        m_rules.Clear()
        m_rules.AddRange(loaded)
        Return True
    End Function

    ''' <summary>
    ''' Writes every rule to path ("" = the store).
    ''' Returns False when the file cannot be written.
    ''' </summary>
    Public Function Save(Optional path As String = "") As Boolean
        Try
            If String.IsNullOrEmpty(path) Then
                path = FetchRulesLocation()
            End If

            Dim root As New XElement("rules")
            For Each rule As CRule In m_rules
                root.Add(rule.ToXElement())
            Next
            Dim document As New XDocument(New XDeclaration("1.0", "utf-8", Nothing), root)
            document.Save(path)
            Return True
        Catch ex As Exception
            GlobalShared.WriteToLog("CRules.Save", "Could not write " & path & ": " & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Loads the store into this collection and returns its rule with this Tag (Nothing if none),
    ''' so that a following Save("") keeps what the caller changes on it.
    ''' </summary>
    Public Function LoadButtonRule(tag As String) As CRule
        If Not Load("") Then
            Return Nothing
        End If
        For Each rule As CRule In m_rules
            If rule.Tag = tag Then
                Return rule
            End If
        Next
        GlobalShared.WriteToLog("CRules.LoadButtonRule", "No rule tagged " & tag)
        Return Nothing
    End Function

    ''' <summary>The rules a new store starts with: the two toolbar buttons' and Process Now's.</summary>
    Private Shared Function DefaultRules() As List(Of CRule)
        Dim rules As New List(Of CRule)
        Dim tags() As String = {SaveAttachmentsButtonTag, SaveEmailsButtonTag, ProcessNowButtonTag}
        Dim i As Integer
        For i = 0 To tags.Length - 1
            Dim rule As New CRule
            rule.RuleId = i
            rule.Tag = tags(i)
            rule.Enabled = True
            rule.ConditionTypeAllWanted = True
            rule.DateCreated = Now
            rule.DateModified = rule.DateCreated
            If tags(i) = SaveEmailsButtonTag Then
                rule.SaveOptionsSaveEmailsWanted = True
            Else
                rule.SaveOptionsSaveAttachmentsWanted = True
            End If
            rules.Add(rule)
        Next
        Return rules
    End Function

End Class
