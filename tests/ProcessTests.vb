Imports System.IO
Imports System.Threading
Imports NUnit.Framework
Imports AttachmentSaveProProp
Imports AttachmentSavePro.AttachmentSaveProShared
Imports Outlook = Microsoft.Office.Interop.Outlook

''' <summary>
''' Process Now run through frmProcessNow, then the rule's matching (CRule.IsAMatch) and
''' its save options and actions (CRule.SaveEmailAndAttachments through a CSaveItem) on the
''' sample mailbox.
''' </summary>
<TestFixture>
Public Class ProcessTests
    Private m_home As String
    Private m_mailbox As String
    Private m_olApp As Outlook.Application
    Private m_inbox As Outlook.MAPIFolder
    ''' <summary>
    ''' Root folder of SavingRule; some tests assert it is never created when the files go
    ''' elsewhere.
    ''' </summary>
    Private m_out As String

    <SetUp>
    Public Sub SetUp()
        m_home = ScratchHome()
        ' Each test saves into its own mailbox copy, so categories, read states, deletions and
        ' moves do not carry over.
        m_mailbox = CopyOfSampleMailbox(m_home)
        m_olApp = New Outlook.Application(m_mailbox)
        m_inbox = m_olApp.GetNamespace("MAPI").GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox)
        m_out = Path.Combine(m_home, "saved")
    End Sub

    ''' <summary>The mail of that subject, as the mailbox file holds it now (Nothing when gone).</summary>
    Private Function Mail(subject As String, Optional folderName As String = "Inbox") As Outlook.MailItem
        ' A fresh Application on the same file shows only saved state. Three folders are used: the
        ' Inbox, its subfolder Invoices, and Archive, which sits beside the Inbox under the
        ' Inbox's parent.
        Dim folder As Outlook.MAPIFolder = New Outlook.Application(m_mailbox).GetNamespace("MAPI").GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox)
        If folderName = "Invoices" Then folder = folder.Folders("Invoices")
        If folderName = "Archive" Then folder = CType(folder.Parent, Outlook.MAPIFolder).Folders("Archive")
        ' With MailItem as the loop variable each item is converted to a mail, so the folders
        ' searched here are expected to hold only mails.
        For Each item As Outlook.MailItem In folder.Items
            If item.Subject = subject Then Return item
        Next
        ' Nothing when no mail has the subject; the delete and move tests rely on this to see that
        ' a mail left the folder.
        Return Nothing
    End Function

    ''' <summary>A rule that takes every mail and saves its attachments into m_out.</summary>
    Private Function SavingRule() As CRule
        ' The root ends with a separator; the expected file names are joined directly under m_out.
        Return New CRule With {.SaveOptionsSaveAttachmentsWanted = True, .SaveOptionsRootSaveFolder = m_out & Path.DirectorySeparatorChar}
    End Function

    ''' <summary>Runs the rule on the mail through a CSaveItem, as frmProcessNow does; Progress goes to names.</summary>
    Private Function Save(rule As CRule, item As Object, Optional names As List(Of String) = Nothing) As Integer
        Dim manager As New CSaveItem With {.OutlookApplication = m_olApp, .Rule = rule}
        ' Progress names are only collected when the caller passes a list.
        AddHandler manager.Progress, Sub(name) If names IsNot Nothing Then names.Add(name)
        ' A new, empty dictionary goes in each time; the returned count is what the tests compare,
        ' for example 2 for a mail whose two attachments were saved.
        Return rule.SaveEmailAndAttachments(New Dictionary(Of String, String), item)
    End Function

    Private Function Saved(ParamArray parts() As String) As String
        ' Saved("Inbox", "Invoices", "a.pdf") gives m_out/Inbox/Invoices/a.pdf.
        Return Path.Combine(m_out, Path.Combine(parts))
    End Function

    Private Function SavedNames() As String()
        Dim names As New List(Of String)
        ' GetFiles lists only the top level of m_out, not any subfolders.
        For Each found As String In Directory.GetFiles(m_out)
            names.Add(Path.GetFileName(found))
        Next
        ' Ordinal order puts capitals before lower case and a space before a dot, so Proposal.docx
        ' precedes logo.png, and "notes (1).txt" precedes "notes.txt".
        names.Sort(StringComparer.Ordinal)
        Return names.ToArray()
    End Function

    <Test>
    Public Sub ProcessNowSavesTheInboxAttachmentsAndStampsTheRule()
        Dim rules As New CRules
        ' As the rule editor stores it: with a "\" appended (MONO_IOMAP=all lets it stand).
        rules.LoadButtonRule(CRules.ProcessNowButtonTag).SaveOptionsRootSaveFolder = m_out & "\"
        ' Saving the rule set persists the root folder, so the form and the fresh CRules read at
        ' the end see the same rule.
        rules.Save()
        ' Taken two seconds early, so a stamp made during the run is at or after it even with
        ' coarse clock readings.
        Dim started As Date = Now.AddSeconds(-2)

        Dim form As New frmProcessNow
        Dim engine As New RecordingEngine With {.olApp = m_olApp}
        form.OutlookApplication = m_olApp
        form.Engine = engine
        form.Show()
        Using New DialogAnswerer("OK")
            ' On this first click no folder is listed yet.
            CallPrivate(form, "cmdProcessNow_Click", form, EventArgs.Empty)
        End Using
        Assert.That(engine.Messages, [Is].EqualTo({"AttachmentSavePro; Status:Busy", "AttachmentSavePro; Status:Ready"}), "no folder: the engine is ready again")
        Assert.That(form.cmdCancel.Enabled, [Is].False)
        ' The form's private folder list is read by reflection and the Inbox added, keyed by
        ' EntryID and StoreID, so the second click has one folder to work on.
        Dim folders As Dictionary(Of String, ElnetoShared.CFolder) = GetPrivate(form, "m_synchronizeFolderList")
        folders.Add(m_inbox.EntryID & ":" & m_inbox.StoreID, New ElnetoShared.CFolder With {.Name = m_inbox.Name, .EntryId = m_inbox.EntryID, .StoreId = m_inbox.StoreID})

        Dim seen As List(Of String)
        Using answerer As New DialogAnswerer("OK")
            ' A second click on Process Now while the run goes on starts no second run.
            form.BeginInvoke(New Action(Sub() DialogAnswerer.ClickButton(form, "Process Now")))
            CallPrivate(form, "cmdProcessNow_Click", form, EventArgs.Empty)
            seen = answerer.Seen
        End Using
        Dim details As String = form.lblDetails.Text
        form.Close()

        ' Exactly one completion message shows that the queued click started no second run.
        Assert.That(seen.FindAll(Function(s) s.Contains("Processing complete")).Count, [Is].EqualTo(1), String.Join(" | ", seen.ToArray()))
        Assert.That(form.cmdProcessNow.Enabled, [Is].True)
        ' Five attachments from the Inbox mails, in the ordinal order SavedNames produces.
        Assert.That(SavedNames(), [Is].EqualTo({"Invoice-2026-114.pdf", "Proposal.docx", "Q3-report.csv", "logo.png", "notes.txt"}))
        Assert.That(details, [Is].EqualTo("Invoice-2026-114.pdf"), "the detail label names the last file saved (the Inbox is walked from its last mail)")
        ' A fresh CRules reads the stored rule, so this checks that the stamp was saved, not only
        ' set in memory.
        Assert.That(New CRules().LoadButtonRule(CRules.ProcessNowButtonTag).DateLastUsed, [Is].GreaterThanOrEqualTo(started))

        ' Opened with neither engine nor Outlook: the run ends in its error message, not a crash.
        Dim bare As New frmProcessNow
        ' Two answers are queued, and Last is checked, so the error text must be the final dialog
        ' shown.
        Using answers As New DialogAnswerer("OK", "OK")
            bare.Show()
            CallPrivate(bare, "cmdProcessNow_Click", bare, EventArgs.Empty)
            Assert.That(answers.Seen.Last(), Does.Contain("Error occurred"))
        End Using
        bare.Close()
    End Sub

    ''' <summary>An engine that keeps the messages sent to it.</summary>
    Private Class RecordingEngine
        Implements ElnetoInterfaceEngine.IEngineAPI
        ''' <summary>
        ''' Filled in call order; the module name argument is not kept.
        ''' </summary>
        Public ReadOnly Messages As New List(Of String)
        Public Property olApp As Outlook.Application Implements ElnetoInterfaceEngine.IEngineAPI.olApp

        Public Sub YSSendMessageToModule(moduleName As String, message As String) Implements ElnetoInterfaceEngine.IEngineAPI.YSSendMessageToModule
            Messages.Add(message)
        End Sub
    End Class

    <Test>
    Public Sub MatchingTakesMailsOnlyAndEveryMailWhenAllIsTicked()
        ' All is ticked, so only the kind of item passed in can decide the match.
        Dim rule As New CRule With {.ConditionTypeAllWanted = True}

        Assert.That(rule.IsAMatch(Mail("Lunch on Friday?")))
        ' The folder stands in for a non-mail item: with All ticked it still does not match.
        Assert.That(rule.IsAMatch(m_inbox), [Is].False, "a folder is not a mail")
        Assert.That(rule.IsAMatch(Nothing), [Is].False)
    End Sub

    <Test>
    Public Sub TextConditionsIgnoreCaseAcceptWildcardsAndQuotesMatchTheWholeField()
        Dim invoice As Outlook.MailItem = Mail("Invoice 2026-114")
        Dim notes As Outlook.MailItem = Mail("Meeting notes")
        Dim rule As New CRule With {.ConditionTypeAllWanted = False, .ConditionTypeSubjectWanted = True}

        ' A plain word matches anywhere in the subject, ignoring case; INV*114 spans the middle of
        ' "Invoice 2026-114"; "Invoice 2026-11?" needs exactly one more character; the quoted
        ' value equals the whole subject apart from case.
        For Each value As String In {"invoice", "INV*114", "Invoice 2026-11?", """invoice 2026-114"""}
            rule.ConditionSubjectValue = value
            Assert.That(rule.IsAMatch(invoice), value)
            Assert.That(rule.IsAMatch(notes), [Is].False, value)
        Next
        rule.ConditionSubjectValue = """Invoice"""
        Assert.That(rule.IsAMatch(invoice), [Is].False, "a quoted value must match the whole subject")

        ' The lower-case name matches the sender Tom Hill of the notes mail, not the invoice's
        ' sender.
        rule = New CRule With {.ConditionTypeAllWanted = False, .ConditionTypeSenderNameWanted = True, .ConditionSenderNameValue = "tom hill"}
        Assert.That(rule.IsAMatch(notes) AndAlso Not rule.IsAMatch(invoice))

        ' Only the domain is given, partly upper-cased; the wildcard covers the part before the @
        ' of the invoice sender's address.
        rule = New CRule With {.ConditionTypeAllWanted = False, .ConditionTypeSenderAddressWanted = True, .ConditionSenderAddressValue = "*@NORTHWIND.example"}
        Assert.That(rule.IsAMatch(invoice) AndAlso Not rule.IsAMatch(notes))

        rule = New CRule With {.ConditionTypeAllWanted = False, .ConditionTypeToWanted = True, .ConditionToValue = "maria"}
        Assert.That(rule.IsAMatch(notes), "Maria Lopez is in CC")
        Assert.That(rule.IsAMatch(invoice), [Is].False)
        ' In quotes the value must equal the whole field.
        rule.ConditionToValue = """sam carter"""
        Assert.That(rule.IsAMatch(invoice), "Sam Carter is the whole To")
    End Sub

    <Test>
    Public Sub AttachmentConditionsLookAtTheNamesAndSizesOfTheAttachments()
        Dim invoice As Outlook.MailItem = Mail("Invoice 2026-114")   ' one pdf of about 150 KB
        Dim notes As Outlook.MailItem = Mail("Meeting notes")        ' one txt of about 200 bytes
        Dim lunch As Outlook.MailItem = Mail("Lunch on Friday?")     ' no attachment
        ' *.PDF in upper case still matches the invoice's .pdf; the .txt of the notes and the
        ' lunch mail without attachments do not.
        Dim rule As New CRule With {.ConditionTypeAllWanted = False, .ConditionTypeFilenameWanted = True, .ConditionFilenameValue = "*.PDF"}

        Assert.That(rule.IsAMatch(invoice) AndAlso Not rule.IsAMatch(notes) AndAlso Not rule.IsAMatch(lunch))
        ' Quoted and lower-case, it equals the whole name of one of the logo mail's two
        ' attachments.
        rule.ConditionFilenameValue = """proposal.docx"""
        Assert.That(rule.IsAMatch(Mail("Logo draft and proposal")), "any of the attachments may match")

        ' The value cannot be in bytes, or the notes' 200 bytes would be greater than 100; read as
        ' kilobytes, 150 > 100 matches and 0.2 does not. A mail without attachments matches
        ' neither way.
        rule = New CRule With {.ConditionTypeAllWanted = False, .ConditionTypeAttachmentSizeWanted = True, .ConditionAttachmentSizeQuantifierValue = "Greater", .ConditionAttachmentSizeValue = "100"}
        Assert.That(rule.IsAMatch(invoice) AndAlso Not rule.IsAMatch(notes) AndAlso Not rule.IsAMatch(lunch))
        rule.ConditionAttachmentSizeQuantifierValue = "Less"
        ' Less than 1: the notes' 0.2 matches, the invoice's 150 does not.
        rule.ConditionAttachmentSizeValue = "1"
        Assert.That(rule.IsAMatch(notes) AndAlso Not rule.IsAMatch(invoice) AndAlso Not rule.IsAMatch(lunch))
    End Sub

    <Test>
    Public Sub AgeConditionsCountTheDaysSinceTheMailWasReceived()
        ' Over 30 days: the invoice at 45 matches, the notes at 2 do not.
        Dim rule As New CRule With {.ConditionTypeAllWanted = False, .ConditionTypeEmailAgeOverWanted = True, .ConditionEmailAgeOverValue = "30"}

        Assert.That(rule.IsAMatch(Mail("Invoice 2026-114")) AndAlso Not rule.IsAMatch(Mail("Meeting notes")), "45 and 2 days old")

        ' Under 7 days: the notes at 2 match, the logo mail at 10 does not.
        rule = New CRule With {.ConditionTypeAllWanted = False, .ConditionTypeEmailAgeUnderWanted = True, .ConditionEmailAgeUnderValue = "7"}
        Assert.That(rule.IsAMatch(Mail("Meeting notes")) AndAlso Not rule.IsAMatch(Mail("Logo draft and proposal")), "2 and 10 days old")
    End Sub

    <Test>
    Public Sub TickedConditionsAreAnded()
        ' Both ticked conditions must hold for a mail to match.
        Dim rule As New CRule With {.ConditionTypeAllWanted = False,
            .ConditionTypeSenderNameWanted = True, .ConditionSenderNameValue = "Tom",
            .ConditionTypeFilenameWanted = True, .ConditionFilenameValue = "*.txt"}

        Assert.That(rule.IsAMatch(Mail("Meeting notes")), "Tom's mail with a .txt")
        Assert.That(rule.IsAMatch(Mail("Lunch on Friday?")), [Is].False, "Tom's mail without one")
        Assert.That(rule.IsAMatch(Mail("Logo draft and proposal")), [Is].False, "not Tom's")
    End Sub

    <Test>
    Public Sub ExclusionListAndOleOptionLeaveAttachmentsOut()
        Dim rule As CRule = SavingRule()
        ' Separators mix semicolons and commas with spaces; *.PNG leaves out logo.png despite the
        ' case, and names the mail does not carry, such as other.txt, change nothing.
        rule.SaveOptionsExclusionList = "*.PNG; other.txt, report.csv"

        ' Only Proposal.docx remains to be saved from the two-attachment mail.
        Assert.That(Save(rule, Mail("Logo draft and proposal")), [Is].EqualTo(1))
        Assert.That(SavedNames(), [Is].EqualTo({"Proposal.docx"}))

        ' An OLE object is saved only when the rule says so.
        Dim chart As String = Path.Combine(m_home, "chart.bin")
        File.WriteAllText(chart, "ole")
        Dim notes As Outlook.MailItem = Mail("Meeting notes")
        ' An OLE-type attachment is added so the notes mail now carries two attachments of
        ' different types.
        notes.Attachments.Add(chart, Outlook.OlAttachmentType.olOLE)
        ' Save writes the attachment to the mailbox file, where the Mail helper reads it back.
        notes.Save()
        rule.SaveOptionsExclusionList = ""
        ' With the OLE option off only notes.txt is saved; the next save, with it on, writes
        ' chart.bin and, since notes.txt is taken, notes (1).txt.
        Assert.That(Save(rule, Mail("Meeting notes")), [Is].EqualTo(1))
        rule.SaveOptionsSaveOLEAttachments = True
        Assert.That(Save(rule, Mail("Meeting notes")), [Is].EqualTo(2))
        Assert.That(SavedNames(), [Is].EqualTo({"Proposal.docx", "chart.bin", "notes (1).txt", "notes.txt"}))
    End Sub

    <Test>
    Public Sub SavedFilesTakeAFreeNameAndTheRenamePattern()
        Dim rule As CRule = SavingRule()
        Dim notes As Outlook.MailItem = Mail("Meeting notes")
        Dim names As New List(Of String)

        ' The first save writes notes.txt; the second finds that taken and writes notes (1).txt;
        ' the third uses the rename pattern, so it does not clash.
        Save(rule, notes, names)
        Save(rule, notes, names)
        rule.SaveOptionsAutomaticRenameWanted = True
        rule.SaveOptionsRenamePattern = "%date% %sender% - %subject% %filename%"
        Save(rule, notes, names)

        ' Built from the mail's own received time, so the expected name does not depend on the day
        ' the test runs; %sender% becomes the display name Tom Hill.
        Dim renamed As String = notes.ReceivedTime.ToString("yyyy-MM-dd") & " Tom Hill - Meeting notes notes.txt"
        Assert.That(names, [Is].EqualTo({"notes.txt", "notes (1).txt", renamed}), "Progress names each file")
        Assert.That(File.ReadAllText(Saved("notes (1).txt")), Does.StartWith("Meeting notes"))
        Assert.That(File.Exists(Saved(renamed)))
    End Sub

    <Test>
    Public Sub RemovedAttachmentsLeaveLinksAtTheBottomOrTop()
        Dim rule As CRule = SavingRule()
        rule.SaveOptionsRemoveAttachmentWanted = True
        ' With links on and no location set, the links go below the text, as the EndWith check
        ' below shows.
        rule.SaveOptionsAddURLWanted = True

        Assert.That(Save(rule, Mail("Logo draft and proposal")), [Is].EqualTo(2))
        Dim logo As Outlook.MailItem = Mail("Logo draft and proposal")
        Assert.That(logo.Attachments.Count, [Is].EqualTo(0))
        ' Links follow the attachment order, logo before proposal.
        Assert.That(CSaveItem.LinksIn(logo.Body), [Is].EqualTo({Saved("logo.png"), Saved("Proposal.docx")}))
        ' The body ends with the last link and an LF, the line break as read back from the file.
        Assert.That(logo.Body, Does.StartWith("Sam,").And.EndWith(CSaveItem.LinkFor(Saved("Proposal.docx")) & vbLf))
        ' A link is the file's absolute URI in angle brackets.
        Assert.That(CSaveItem.LinkFor(Saved("logo.png")), [Is].EqualTo("<" & New Uri(Saved("logo.png")).AbsoluteUri & ">"))

        rule.SaveOptionsLinkLocation = "Top"
        ' Top placement while keeping the attachment: the link line comes before the original
        ' first line.
        rule.SaveOptionsRemoveAttachmentWanted = False
        Save(rule, Mail("Meeting notes"))
        Dim notes As Outlook.MailItem = Mail("Meeting notes")
        Assert.That(notes.Body, Does.StartWith(CSaveItem.LinkFor(Saved("notes.txt")) & vbLf & "Hi Sam,"))
        Assert.That(notes.Attachments.Count, [Is].EqualTo(1), "kept when Remove is not ticked")
    End Sub

    <Test>
    Public Sub ReadWriteStatusIsGivenToTheSavedFiles()
        Dim rule As CRule = SavingRule()

        rule.SaveOptionsReadWriteStatus = CRule.ReadWriteStatus.READ_ONLY
        ' Each save applies the status set at that moment, so the two files end up different.
        Save(rule, Mail("Meeting notes"))
        rule.SaveOptionsReadWriteStatus = CRule.ReadWriteStatus.READ_WRITE
        Save(rule, Mail("Invoice 2026-114"))

        Assert.That(New FileInfo(Saved("notes.txt")).IsReadOnly)
        Assert.That(New FileInfo(Saved("Invoice-2026-114.pdf")).IsReadOnly, [Is].False)
    End Sub

    <Test>
    Public Sub PromptAsksForTheFolderAndCancelSkipsTheMail()
        Dim rule As CRule = SavingRule()
        rule.SaveOptionsPromptForSaveLocationWanted = True
        ' The prompt replaces this root: answering OK takes the folder the dialog opens in. No
        ' trailing separator here, unlike SavingRule.
        rule.SaveOptionsRootSaveFolder = Path.Combine(m_home, "chosen")
        Directory.CreateDirectory(rule.SaveOptionsRootSaveFolder)
        ' A failure category is set so the test can show that a skipped mail is not treated as a
        ' failure.
        rule.ActionsCategoryFailureWanted = True
        rule.ActionsCategoriesFailure = "Red Category"

        Using answerer As New DialogAnswerer("OK", "Cancel")
            Assert.That(Save(rule, Mail("Meeting notes")), [Is].EqualTo(1))
            ' Cancel on the second prompt skips the mail, so nothing is counted.
            Assert.That(Save(rule, Mail("Lunch on Friday?")), [Is].EqualTo(0))
            Assert.That(answerer.Seen.Count, [Is].EqualTo(2))
        End Using

        Assert.That(File.Exists(Path.Combine(m_home, "chosen", "notes.txt")), "the folder the dialog started in was taken")
        ' The prompt's folder replaced m_out, so m_out is never created.
        Assert.That(Directory.Exists(m_out), [Is].False)
        Assert.That(Mail("Meeting notes").UnRead, [Is].False, "processed: marked as read")
        Assert.That(Mail("Lunch on Friday?").UnRead, "skipped: left unread")
        Assert.That(Mail("Lunch on Friday?").Categories, [Is].Empty, "skipped: no failure category either")
    End Sub

    <Test>
    Public Sub EmailsAreSavedFirstInTheChosenFormatNamedFromTheSubject()
        Dim rule As CRule = SavingRule()
        Dim names As New List(Of String)
        rule.SaveOptionsSaveEmailsWanted = True
        ' Format 0 saves plain text, as the .txt name below shows.
        rule.SaveOptionsEmailFormat = 0

        ' File names come from the subject with characters unfit for file names turned into -, as
        ' "Lunch on Friday?" becomes "Lunch on Friday-".
        Dim sent As Object = m_olApp.GetNamespace("MAPI").GetDefaultFolder(Outlook.OlDefaultFolders.olFolderSentMail).Items(1)
        Assert.That(Save(rule, sent, names), [Is].EqualTo(2))
        ' The mail itself is saved before its attachment, as the order of the Progress names
        ' shows.
        Assert.That(names, [Is].EqualTo({"Re- Meeting notes.txt", "agenda.txt"}))
        Assert.That(File.ReadAllText(Saved("Re- Meeting notes.txt")), Does.Contain("agenda for Thursday attached"))

        ' Attachments are switched off, so each save below counts just the mail.
        rule.SaveOptionsSaveAttachmentsWanted = False
        ' Formats 1 to 5 each write one file, with the .rtf, .html, .oft, .msg and .docx
        ' extensions checked below.
        For format As Integer = 1 To 5
            rule.SaveOptionsEmailFormat = format
            Assert.That(Save(rule, Mail("Lunch on Friday?")), [Is].EqualTo(1))
        Next
        Assert.That(File.ReadAllText(Saved("Lunch on Friday-.rtf")), Does.StartWith("{\rtf"))
        Assert.That(File.ReadAllText(Saved("Lunch on Friday-.html")), Does.Contain("<html"))
        For Each ext As String In {".oft", ".msg", ".docx"}
            Assert.That(File.Exists(Saved("Lunch on Friday-" & ext)), ext)
        Next
    End Sub

    <Test>
    Public Sub MimicPutsTheFilesBelowTheOutlookFolderPath()
        Dim rule As CRule = SavingRule()
        rule.SaveOptionsMimicWanted = True

        ' Mimic adds the Outlook folder path below the root, here Inbox/Invoices.
        Save(rule, Mail("Invoice 7781", "Invoices"))
        rule.SaveOptionsIncludeMailboxNameWanted = True
        ' With the mailbox name included as well, the store name Personal Folders comes first.
        Save(rule, Mail("Invoice 7790 - payment reminder", "Invoices"))

        Assert.That(File.Exists(Saved("Inbox", "Invoices", "Invoice-7781.pdf")))
        Assert.That(File.Exists(Saved("Personal Folders", "Inbox", "Invoices", "Invoice-7790.pdf")))
    End Sub

    <Test>
    Public Sub CategoryAndReadStateFollowSuccessOrFailure()
        Dim rule As CRule = SavingRule()
        rule.ActionsCategorySuccessfulWanted = True
        rule.ActionsCategoriesSuccessful = "Saved"
        rule.ActionsCategoryFailureWanted = True
        rule.ActionsCategoriesFailure = "Red Category"

        Save(rule, Mail("Meeting notes"))
        ' The logo mail already carries Blue Category; the success category is added after it.
        Save(rule, Mail("Logo draft and proposal"))
        ' Set only before the lunch mail; the two earlier mails were saved under the default and
        ' are marked read.
        rule.ActionsPostProcessEmail = CRule.ReadStatus.KEEP_UNREAD
        Assert.That(Save(rule, Mail("Lunch on Friday?")), [Is].EqualTo(0))
        ' "(none)" as the success category adds no category at all.
        rule.ActionsCategoriesSuccessful = "(none)"
        Save(rule, Mail("Invoice 2026-114"))

        Assert.That(Mail("Meeting notes").Categories, [Is].EqualTo("Saved"))
        Assert.That(Mail("Meeting notes").UnRead, [Is].False, "marked as read")
        Assert.That(Mail("Logo draft and proposal").Categories, [Is].EqualTo("Blue Category, Saved"))
        Assert.That(Mail("Lunch on Friday?").Categories, [Is].EqualTo("Red Category"), "nothing to save is a failure")
        Assert.That(Mail("Lunch on Friday?").UnRead, "kept unread")
        Assert.That(Mail("Invoice 2026-114").Categories, [Is].EqualTo("Red Category"), "(none) adds nothing")
    End Sub

    <Test>
    Public Sub DeleteOrMoveFollowASuccessfulSave()
        Dim rule As CRule = SavingRule()
        rule.ActionsDeleteWanted = True
        Save(rule, Mail("Meeting notes"))
        Save(rule, Mail("Lunch on Friday?"))

        ' Archive sits beside the Inbox, under the Inbox's parent.
        Dim archive As Outlook.MAPIFolder = CType(m_inbox.Parent, Outlook.MAPIFolder).Folders("Archive")
        rule = SavingRule()
        rule.ActionsMoveToFolderWanted = True
        ' The target is given by EntryID and StoreID, as the editor stores it.
        rule.ActionsMoveToFolderEntryId = archive.EntryID
        rule.ActionsMoveToFolderStoreId = archive.StoreID
        ' Removing attachments changes the mail before it is moved.
        rule.SaveOptionsRemoveAttachmentWanted = True
        Save(rule, Mail("Logo draft and proposal"))

        Assert.That(Mail("Meeting notes"), [Is].Null, "deleted")
        Assert.That(Mail("Lunch on Friday?"), [Is].Not.Null, "nothing saved: not deleted")
        Assert.That(Mail("Logo draft and proposal"), [Is].Null)
        Assert.That(Mail("Logo draft and proposal", "Archive").Attachments.Count, [Is].EqualTo(0), "moved with its changes")
    End Sub

    <Test>
    Public Sub ProgramActionRunsTheCustomCommandOrCopiesAndMovesTheFiles()
        Dim rule As CRule = SavingRule()
        Dim copies As String = Path.Combine(m_home, "copies")
        Directory.CreateDirectory(copies)
        rule.ActionsExecuteProgramWanted = True
        rule.ActionsExecuteCustomWanted = True
        ' %1 stands for the saved file's path; the target folder is quoted because it may contain
        ' spaces.
        rule.ActionsExecuteCustom = "/bin/cp %1 """ & copies & """"
        Save(rule, Mail("Meeting notes"))
        ' The command may finish after Save returns, so the test polls up to 100 times at 100 ms,
        ' about ten seconds.
        Dim waited As Integer = 0
        While Not File.Exists(Path.Combine(copies, "notes.txt")) AndAlso waited < 100
            Thread.Sleep(100)
            waited += 1
        End While
        Assert.That(File.Exists(Path.Combine(copies, "notes.txt")), "the custom command ran with %1 = the saved file")

        rule = SavingRule()
        rule.ActionsExecuteProgramWanted = True
        ' Copy keeps the saved file and puts a second copy in the built-in folder.
        rule.ActionsExecuteBuiltInCommand = "Copy"
        rule.ActionsExecuteBuiltInFolder = Path.Combine(m_home, "copied")
        Save(rule, Mail("Invoice 2026-114"))
        Assert.That(File.Exists(Saved("Invoice-2026-114.pdf")) AndAlso File.Exists(Path.Combine(m_home, "copied", "Invoice-2026-114.pdf")))

        rule.ActionsExecuteBuiltInCommand = "Move"
        rule.ActionsExecuteBuiltInFolder = Path.Combine(m_home, "moved")
        ' Links are switched on so the body gains a link that can be checked after the move.
        rule.SaveOptionsAddURLWanted = True
        Save(rule, Mail("Quarterly report Q3"))
        Dim moved As String = Path.Combine(m_home, "moved", "Q3-report.csv")
        Assert.That(File.Exists(moved) AndAlso Not File.Exists(Saved("Q3-report.csv")))
        Assert.That(CSaveItem.LinksIn(Mail("Quarterly report Q3").Body), [Is].EqualTo({moved}), "the link points where the file went")
    End Sub

End Class
