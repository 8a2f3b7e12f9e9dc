Imports System.IO
Imports System.Linq
Imports System.Reflection
Imports NUnit.Framework
Imports AttachmentSavePro.AttachmentSaveProShared

''' <summary>
''' The rule store (CRules) and the rule model (CRule): the store a first Load starts, the XML form
''' every setting survives, finding and removing rules, failing reads and writes, button rules.
''' </summary>
<TestFixture>
Public Class RulesTests
    ''' <summary>
    ''' ScratchHome redirects HOME for each test, so CRules.FetchRulesLocation points inside this
    ''' folder, and the store there starts out missing.
    ''' </summary>
    Private m_home As String

    <SetUp>
    Public Sub SetUp()
        m_home = ScratchHome()
    End Sub

    ''' <summary>Every stored setting of CRule: its public read/write properties.</summary>
    Private Shared Function Settings() As IEnumerable(Of PropertyInfo)
        ' Read-only properties are left out. MonitoredFolderList is compared folder by folder in
        ' AssertSameSettings instead.
        Return GetType(CRule).GetProperties(BindingFlags.Public Or BindingFlags.Instance).
            Where(Function(p) p.CanRead AndAlso p.CanWrite AndAlso p.Name <> "MonitoredFolderList")
    End Function

    ''' <summary>A rule whose every setting differs from a new rule's.</summary>
    Private Shared Function RuleWithEverySettingChanged() As CRule
        ' Each value is changed relative to a fresh rule. Strings carry XML special characters and
        ' a non-ASCII letter to test escaping. Booleans are negated, integers get +2 and enums +1,
        ' so 0 becomes 1. Dates include milliseconds and Local kind, and they are offset by the
        ' name's length so no two are alike. The assert at the end of the loop proves every change
        ' took, and Assert.Fail makes a new property type get a test value.
        Dim rule As New CRule
        Dim fresh As New CRule
        For Each p As PropertyInfo In Settings()
            Dim t As Type = p.PropertyType
            If t Is GetType(String) Then
                p.SetValue(rule, p.Name & " <&> 'é'")
            ElseIf t Is GetType(Boolean) Then
                p.SetValue(rule, Not CBool(p.GetValue(fresh)))
            ElseIf t Is GetType(Integer) Then
                p.SetValue(rule, CInt(p.GetValue(fresh)) + 2)
            ElseIf t Is GetType(Date) Then
                p.SetValue(rule, New Date(2023, 4, 5, 6, 7, 8, 9, DateTimeKind.Local).AddDays(p.Name.Length))
            ElseIf t.IsEnum Then
                p.SetValue(rule, [Enum].ToObject(t, CInt(p.GetValue(fresh)) + 1))
            Else
                Assert.Fail("No test value for " & p.Name)
            End If
            Assert.That(p.GetValue(rule), [Is].Not.EqualTo(p.GetValue(fresh)), p.Name)
        Next
        ' Two folders in the same store test that list order and all four fields survive.
        rule.MonitoredFolderList.Add(New COutlookFolder With {.Name = "Inbox", .EntryId = "E1", .StoreId = "S1", .FullPathName = "\\Mailbox\Inbox"})
        rule.MonitoredFolderList.Add(New COutlookFolder With {.Name = "Sub", .EntryId = "E2", .StoreId = "S1", .FullPathName = "\\Mailbox\Inbox\Sub"})
        Return rule
    End Function

    ''' <summary>
    ''' skip lets the CopyRuleTo check ignore RuleId, the one setting that copy must not carry over.
    ''' </summary>
    Private Shared Sub AssertSameSettings(expected As CRule, actual As CRule, Optional skip As String = "")
        For Each p As PropertyInfo In Settings()
            If p.Name <> skip Then
                Assert.That(p.GetValue(actual), [Is].EqualTo(p.GetValue(expected)), p.Name)
            End If
        Next
        Assert.That(actual.MonitoredFolderList.Count, [Is].EqualTo(expected.MonitoredFolderList.Count))
        For i As Integer = 0 To expected.MonitoredFolderList.Count - 1
            Dim e As COutlookFolder = expected.MonitoredFolderList(i)
            Dim a As COutlookFolder = actual.MonitoredFolderList(i)
            Assert.That({a.Name, a.EntryId, a.StoreId, a.FullPathName}, [Is].EqualTo({e.Name, e.EntryId, e.StoreId, e.FullPathName}))
        Next
    End Sub

    <Test>
    Public Sub FirstLoad_StartsAndWritesTheStoreWithTheThreeButtonRules()
        Dim store As String = CRules.FetchRulesLocation()
        Assert.That(File.Exists(store), [Is].False)

        ' Load creates the store with the three button rules and writes it, and the parameterless
        ' Load then reads it back from disk.
        Dim rules As New CRules
        Assert.That(rules.Load(""), [Is].True)
        Assert.That(File.Exists(store), [Is].True)

        Dim reread As New CRules
        Assert.That(reread.Load(), [Is].True)
        Assert.That(reread.Count, [Is].EqualTo(3))
        ' Each row holds RuleId, tag, attachments wanted and emails wanted. The RuleIds run 0 to 2
        ' in store order.
        Dim expected = {({0, "Save Attachments (toolbar button)", True, False}),
                        ({1, "Save Emails (toolbar button)", False, True}),
                        ({2, "Process Now (options button)", True, False})}
        For i As Integer = 0 To 2
            Dim rule As CRule = reread.Item(i)
            Assert.That({rule.RuleId, rule.Tag, rule.SaveOptionsSaveAttachmentsWanted, rule.SaveOptionsSaveEmailsWanted}, [Is].EqualTo(expected(i)))
            Assert.That(rule.Enabled AndAlso rule.ConditionTypeAllWanted, [Is].True)
            ' DateCreated is stamped when the store is first created. DateLastUsed stays
            ' Date.MinValue until the rule is used.
            Assert.That(rule.DateCreated, [Is].EqualTo(Now).Within(TimeSpan.FromMinutes(1)))
            Assert.That(rule.DateLastUsed, [Is].EqualTo(Date.MinValue))
        Next
    End Sub

    <Test>
    Public Sub EverySetting_SurvivesSaveAndLoad_AndCopyRuleToKeepsTheTargetsRuleId()
        ' The test saves to an explicit path and reloads from it, so the check covers the XML form
        ' and not the in-memory object.
        Dim rule As CRule = RuleWithEverySettingChanged()
        Dim rules As New CRules
        rules.Add(rule)
        Dim path As String = IO.Path.Combine(m_home, "backup.xml")
        Assert.That(rules.Save(path), [Is].True)

        Dim reread As New CRules
        Assert.That(reread.Load(path), [Is].True)
        Assert.That(reread.Count, [Is].EqualTo(1))
        AssertSameSettings(rule, reread.Item(0))

        ' The target keeps RuleId 99. Its folders are new objects, so editing the copy's folder
        ' list leaves the original's alone.
        Dim copy As New CRule With {.RuleId = 99}
        rule.CopyRuleTo(copy)
        AssertSameSettings(rule, copy, skip:="RuleId")
        Assert.That(copy.RuleId, [Is].EqualTo(99))
        Assert.That(copy.MonitoredFolderList(0), [Is].Not.SameAs(rule.MonitoredFolderList(0)))
    End Sub

    <Test>
    Public Sub Find_RemoveByRuleId_AndAddOfATakenRuleId()
        Dim rules As New CRules
        rules.Load()

        Assert.That(rules.Find(1).Tag, [Is].EqualTo("Save Emails (toolbar button)"))
        ' Find returns Nothing for an unknown RuleId, and RemoveByRuleId of an unknown id does
        ' nothing. The count goes from 3 to 2 only through removing RuleId 1.
        Assert.That(rules.Find(42), [Is].Null)

        rules.RemoveByRuleId(1)
        rules.RemoveByRuleId(42)
        Assert.That(rules.Count, [Is].EqualTo(2))
        Assert.That(rules.Find(1), [Is].Null)
        Assert.That(rules.Find(2).Tag, [Is].EqualTo("Process Now (options button)"))

        ' The grid numbers a new rule Count + 1: here 3, then 3 again.
        rules.Add(New CRule With {.RuleId = rules.Count + 1, .Tag = "Rule A"})
        ' Count is now 3, so Rule B asks for RuleId 3, which Rule A already holds. The asserts
        ' show that Add gives Rule B RuleId 4 instead.
        rules.Add(New CRule With {.RuleId = rules.Count, .Tag = "Rule B"})
        Assert.That(rules.Find(3).Tag, [Is].EqualTo("Rule A"))
        Assert.That(rules.Find(4).Tag, [Is].EqualTo("Rule B"))
    End Sub

    <Test>
    Public Sub SaveToAnUnwritablePath_AndLoadOfAMissingOrGarbageFile_ReturnFalse()
        Dim rules As New CRules
        rules.Load()

        ' A missing parent folder makes Save return False rather than throw.
        Assert.That(rules.Save(Path.Combine(m_home, "no such folder", "rules.xml")), [Is].False)

        ' Three kinds of failed read are tried: malformed XML, well-formed XML of another shape,
        ' and a missing file.
        Dim garbage As String = Path.Combine(m_home, "garbage.xml")
        File.WriteAllText(garbage, "this is not <xml")
        Dim otherXml As String = Path.Combine(m_home, "other.xml")
        File.WriteAllText(otherXml, "<settings><rule/></settings>")
        For Each unreadable As String In {garbage, otherXml, Path.Combine(m_home, "missing.xml")}
            Assert.That(rules.Load(unreadable), [Is].False, unreadable)
            Assert.That(rules.Count, [Is].EqualTo(3), "a failed Load leaves the rules as they were")
        Next

        ' A garbage store is not silently replaced.
        File.WriteAllText(CRules.FetchRulesLocation(), "garbage")
        Assert.That(New CRules().Load(""), [Is].False)
    End Sub

    <Test>
    Public Sub LoadButtonRule_ThenSave_KeepsTheChange()
        Dim rules As New CRules
        ' LoadButtonRule loads the store, creating it on a scratch home, and returns the rule with
        ' that tag. The returned rule is the one rules holds, since Save writes its changes.
        Dim rule As CRule = rules.LoadButtonRule("Process Now (options button)")
        Assert.That(rule.RuleId, [Is].EqualTo(2))

        Dim used As Date = New Date(2024, 1, 2, 3, 4, 5)
        rule.DateLastUsed = used
        rule.SaveOptionsRootSaveFolder = Path.Combine(m_home, "Saved")
        Assert.That(rules.Save(""), [Is].True)

        Dim reread As New CRules
        Assert.That(reread.Load(""), [Is].True)
        Assert.That(reread.Count, [Is].EqualTo(3))
        Assert.That(reread.Find(2).DateLastUsed, [Is].EqualTo(used))
        Assert.That(reread.Find(2).SaveOptionsRootSaveFolder, [Is].EqualTo(Path.Combine(m_home, "Saved")))
        ' An unknown tag gives Nothing.
        Assert.That(New CRules().LoadButtonRule("No such button"), [Is].Null)
    End Sub

    <Test>
    Public Sub Summaries_ForTheGridsColumns()
        ' A new rule has every condition type set to all, with no actions and no folders, which
        ' gives these default summaries.
        Dim rule As New CRule
        Assert.That(rule.ConditionsAsText(), [Is].EqualTo("All e-mails"))
        Assert.That(rule.ActionsAsText(), [Is].EqualTo("Nothing"))
        Assert.That(rule.MonitoredFolderListAsText(), [Is].EqualTo("(none)"))

        ' Turning off the all condition lets the subject and size conditions show, joined by "; ",
        ' with the size given in KB. A folder is listed by FullPathName when it has one, and
        ' otherwise by Name, as Sub is.
        rule.ConditionTypeAllWanted = False
        rule.ConditionTypeSubjectWanted = True
        rule.ConditionSubjectValue = "invoice"
        rule.ConditionTypeAttachmentSizeWanted = True
        rule.ConditionAttachmentSizeValue = "100"
        rule.SaveOptionsSaveAttachmentsWanted = True
        rule.SaveOptionsRootSaveFolder = "C:\Saved\"
        rule.ActionsMoveToFolderWanted = True
        rule.ActionsMoveToFolderName = "\\Mailbox\Archive"
        rule.MonitoredFolderList.Add(New COutlookFolder With {.Name = "Inbox", .FullPathName = "\\Mailbox\Inbox"})
        rule.MonitoredFolderList.Add(New COutlookFolder With {.Name = "Sub"})

        Assert.That(rule.ConditionsAsText(), [Is].EqualTo("Subject contains 'invoice'; attachment larger than 100 KB"))
        Assert.That(rule.ActionsAsText(), [Is].EqualTo("Save attachments to C:\Saved\; move to \\Mailbox\Archive"))
        Assert.That(rule.MonitoredFolderListAsText(), [Is].EqualTo("\\Mailbox\Inbox; Sub"))
    End Sub

    <Test>
    Public Sub FetchOutlookFolder_ByInboxName_ByEntryId_AndNotFound()
        ' Outlook is opened over a private copy of the sample mailbox. A folder found by Inbox
        ' name gets its EntryId, StoreId and FullPathName filled in. One found by ids gets its
        ' Name and FullPathName. An unknown id or name gives Nothing.
        Dim olApp As New Microsoft.Office.Interop.Outlook.Application(CopyOfSampleMailbox(m_home))
        Dim inbox = olApp.GetNamespace("MAPI").GetDefaultFolder(Microsoft.Office.Interop.Outlook.OlDefaultFolders.olFolderInbox)

        Dim byName As New COutlookFolder With {.Name = "Inbox"}
        Assert.That(byName.FetchOutlookFolder(olApp).EntryID, [Is].EqualTo(inbox.EntryID))
        Assert.That({byName.EntryId, byName.StoreId, byName.FullPathName}, [Is].EqualTo({inbox.EntryID, inbox.StoreID, inbox.FolderPath}))

        Dim byId As New COutlookFolder With {.EntryId = inbox.EntryID, .StoreId = inbox.StoreID}
        Assert.That(byId.FetchOutlookFolder(olApp).EntryID, [Is].EqualTo(inbox.EntryID))
        Assert.That({byId.Name, byId.FullPathName}, [Is].EqualTo({inbox.Name, inbox.FolderPath}))

        Dim unknownId As New COutlookFolder With {.EntryId = "no such id"}
        Dim unknownName As New COutlookFolder With {.Name = "No such folder"}
        Assert.That(unknownId.FetchOutlookFolder(olApp), [Is].Null)
        Assert.That(unknownName.FetchOutlookFolder(olApp), [Is].Null)
    End Sub

End Class
