Imports System.IO
Imports NUnit.Framework
Imports AttachmentSaveProProp
Imports AttachmentSavePro.AttachmentSaveProShared
Imports Outlook = Microsoft.Office.Interop.Outlook

''' <summary>
''' The batch tools (Update Now, Undo Now and the hidden Fix Now): each form run over the sample
''' mailbox's Inbox through its own RunTool, and the link rules each form applies to a body.
''' </summary>
<TestFixture>
Public Class BatchToolsTests
    ''' <summary>
    ''' Reassigned by SetUp before each test, so every folder, file and link path below is built
    ''' under a fresh root.
    ''' </summary>
    Private m_home As String
    ''' <summary>
    ''' Reloaded opens a second Outlook.Application on this same file, so the tests read what was
    ''' actually written rather than what m_olApp holds in memory.
    ''' </summary>
    Private m_mailbox As String
    Private m_olApp As Outlook.Application
    ''' <summary>
    ''' MakeProcessedMail edits this folder's first item, and Run registers this folder as the only
    ''' one the tool is handed.
    ''' </summary>
    Private m_inbox As Outlook.MAPIFolder

    <SetUp>
    Public Sub SetUp()
        m_home = ScratchHome()
        ' Each test edits and saves its own copy, so changed bodies cannot carry over from one
        ' test to the next.
        m_mailbox = CopyOfSampleMailbox(m_home)
        m_olApp = New Outlook.Application(m_mailbox)
        m_inbox = m_olApp.GetNamespace("MAPI").GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox)
    End Sub

    ''' <summary>A folder under the scratch home, made if missing.</summary>
    Private Function Folder(ParamArray parts() As String) As String
        ' Path.Combine(parts) joins the pieces first: Folder("archive", "2024", "march") gives
        ' m_home/archive/2024/march. CreateDirectory makes every missing level and does nothing
        ' when the folder exists.
        Dim made As String = Path.Combine(m_home, Path.Combine(parts))
        Directory.CreateDirectory(made)
        Return made
    End Function

    Private Function MakeFile(folderPath As String, name As String) As String
        Dim made As String = Path.Combine(folderPath, name)
        ' Only the file's existence matters to the undo and repointing rules, which test it on
        ' disk; the text itself is never compared.
        File.WriteAllText(made, "saved " & name)
        Return made
    End Function

    ''' <summary>Gives the Inbox's first mail a body with these links, as Process Now writes them.</summary>
    Private Function MakeProcessedMail(ParamArray linkedFiles() As String) As String
        Dim mail As Outlook.MailItem = m_inbox.Items(1)
        Dim body As String = "Hello," & vbCrLf
        For Each linked As String In linkedFiles
            ' Each link sits on its own CRLF-ended line, so two files give "Hello," then link one,
            ' then link two, each followed by a line break.
            body &= CSaveItem.LinkFor(linked) & vbCrLf
        Next
        mail.Body = body
        ' Without Save the body stays in memory and Reloaded, which reads the mailbox file afresh,
        ' would see the old one.
        mail.Save()
        Return mail.EntryID
    End Function

    ''' <summary>The mail as it is in the mailbox file now (its body's line breaks read back as LF, as XML does).</summary>
    Private Function Reloaded(entryId As String) As Outlook.MailItem
        ' A fresh Application on the same file sees only saved state, independent of anything
        ' m_olApp still holds.
        For Each item As Object In New Outlook.Application(m_mailbox).GetNamespace("MAPI").GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox).Items
            If item.EntryID = entryId Then Return item
        Next
        ' Nothing is returned when no item carries that EntryID.
        Return Nothing
    End Function

    ''' <summary>Hands the tool the Inbox and the Outlook stand-in, then runs it, answering "Processing complete".</summary>
    Private Function Run(tool As frmBatchTool, ByRef seen As List(Of String)) As Integer
        ' The tool works through the same Application the mail was edited with, so its changes go
        ' to the same mailbox file.
        tool.OutlookApplication = m_olApp
        tool.Engine = New ElnetoInterfaceEngine.CSIEngine(m_olApp)
        ' The key is EntryID and StoreID joined by a colon; only the Inbox is registered.
        tool.FolderList.Add(m_inbox.EntryID & ":" & m_inbox.StoreID, New ElnetoShared.CFolder With {.Name = m_inbox.Name, .EntryId = m_inbox.EntryID, .StoreId = m_inbox.StoreID})
        ' Seen is copied out inside the Using block, before the answerer is disposed.
        Using answerer As New DialogAnswerer("OK")
            ' Assigning to the function name sets the return value without leaving, so the Using
            ' block and Dispose still run afterwards.
            Run = tool.RunTool()
            seen = answerer.Seen
        End Using
        tool.Dispose()
    End Function

    <Test>
    Public Sub UpdateNowMovesTheLinksIntoTheOldFolderToTheNewOne()
        Dim oldFolder As String = Folder("old")
        Dim newFolder As String = Folder("new")
        Dim elsewhere As String = Path.Combine(Folder("elsewhere"), "b.pdf")
        ' Only the first link lies under oldFolder, one subfolder down; the second lies elsewhere
        ' and must come through unchanged.
        Dim entryId As String = MakeProcessedMail(Path.Combine(oldFolder, "sub", "a.pdf"), elsewhere)
        Dim seen As List(Of String) = Nothing

        Dim form As New frmUpdateNow
        form.txtOldFolder.Text = oldFolder
        ' The trailing separator checks that the new folder is joined without doubling it: the
        ' expected link is new/sub/a.pdf.
        form.txtNewFolder.Text = newFolder & Path.DirectorySeparatorChar
        Dim changed As Integer = Run(form, seen)

        Assert.That(changed, [Is].EqualTo(1), "only the mail with links is a processed one")
        Assert.That(seen.Exists(Function(s) s.Contains("Processing complete")), String.Join(" | ", seen.ToArray()))
        Dim links As List(Of String) = CSaveItem.LinksIn(Reloaded(entryId).Body)
        ' Order is kept: the rewritten link stays ahead of the untouched one.
        Assert.That(links, [Is].EqualTo(New List(Of String) From {Path.Combine(newFolder, "sub", "a.pdf"), elsewhere}))
        ' The body is read back with LF breaks, so the CRLF written by MakeProcessedMail is
        ' compared here as vbLf.
        Assert.That(Reloaded(entryId).Body, Does.StartWith("Hello," & vbLf))
    End Sub

    <Test>
    Public Sub UndoNowAttachesTheFilesAgainAndTakesTheirLinksOut()
        Dim saved As String = MakeFile(Folder("saved"), "report.pdf")
        ' gone.pdf is never created, so its link must survive the undo.
        Dim gone As String = Path.Combine(Folder("saved"), "gone.pdf")
        Dim entryId As String = MakeProcessedMail(saved, gone)
        ' Counted from the saved mail, since it may already carry attachments; exactly one more is
        ' expected afterwards.
        Dim attachmentsBefore As Integer = Reloaded(entryId).Attachments.Count
        Dim seen As List(Of String) = Nothing

        Dim changed As Integer = Run(New frmUndo, seen)

        Assert.That(changed, [Is].EqualTo(1))
        Dim mail As Outlook.MailItem = Reloaded(entryId)
        Assert.That(mail.Attachments.Count, [Is].EqualTo(attachmentsBefore + 1))
        ' Attachments are 1-based, so Count indexes the newest one, which is named after the saved
        ' file.
        Assert.That(mail.Attachments(mail.Attachments.Count).FileName, [Is].EqualTo("report.pdf"))
        Assert.That(CSaveItem.LinksIn(mail.Body), [Is].EqualTo(New List(Of String) From {gone}), "the link whose file is gone stays")
        ' The removed link takes its line break with it, leaving "Hello," followed only by the
        ' gone link's line.
        Assert.That(mail.Body, [Is].EqualTo("Hello," & vbLf & CSaveItem.LinkFor(gone) & vbLf))
        Assert.That(File.Exists(saved), "the saved file itself is left alone")
    End Sub

    <Test>
    Public Sub FixNowPointsABrokenLinkAtTheFileOfTheSameNameUnderTheChosenFolder()
        ' The file sits two levels below the chosen search root, so the search has to look into
        ' subfolders and not only at the root.
        Dim moved As String = MakeFile(Folder("archive", "2024", "march"), "invoice.pdf")
        ' Nothing exists at this path, which is what makes the link broken.
        Dim broken As String = Path.Combine(m_home, "old", "invoice.pdf")
        Dim entryId As String = MakeProcessedMail(broken)
        Dim seen As List(Of String) = Nothing

        Dim form As New frmFixNow
        ' Folder returns the existing archive path; invoice.pdf lies under it at 2024/march.
        form.txtSearchFolder.Text = Folder("archive")
        Dim changed As Integer = Run(form, seen)

        Assert.That(changed, [Is].EqualTo(1))
        Assert.That(CSaveItem.LinksIn(Reloaded(entryId).Body), [Is].EqualTo(New List(Of String) From {moved}))
    End Sub

    <Test>
    Public Sub UpdateRuleChangesOnlyLinksIntoTheOldFolder()
        Dim oldA As String = Path.Combine(m_home, "old", "a.pdf")
        Dim oldDeep As String = Path.Combine(m_home, "old", "x", "y", "c.doc")
        ' older shares the text prefix old but is a different folder, and other/old contains old
        ' only deeper down; both links must stay as they are.
        Dim sibling As String = Path.Combine(m_home, "older", "b.pdf")
        Dim other As String = Path.Combine(m_home, "other", "old", "d.pdf")
        ' Plain lines around the links, one of them containing the word old, must come back
        ' unchanged.
        Dim body As String = "Top text" & vbCrLf & CSaveItem.LinkFor(oldA) & vbCrLf & CSaveItem.LinkFor(oldDeep) & vbCrLf &
            CSaveItem.LinkFor(sibling) & vbCrLf & CSaveItem.LinkFor(other) & vbCrLf & "old text stays"

        ' MoveLinks is Shared and works on the body string alone, without a mailbox or a form.
        Dim result As String = frmUpdateNow.MoveLinks(body, Path.Combine(m_home, "old"), Path.Combine(m_home, "new"))

        Assert.That(CSaveItem.LinksIn(result), [Is].EqualTo(New List(Of String) From {
            Path.Combine(m_home, "new", "a.pdf"), Path.Combine(m_home, "new", "x", "y", "c.doc"), sibling, other}))
        Assert.That(result, Does.StartWith("Top text" & vbCrLf).And.EndWith(vbCrLf & "old text stays"))
        ' A body without links comes back as the same text.
        Assert.That(frmUpdateNow.MoveLinks("no links here", Path.Combine(m_home, "old"), Path.Combine(m_home, "new")), [Is].EqualTo("no links here"))
    End Sub

    <Test>
    Public Sub UndoRuleTakesOutOnlyLinksWhoseFilesExist()
        Dim kept As String = MakeFile(Folder("saved"), "kept.pdf")
        Dim gone As String = Path.Combine(m_home, "saved", "gone.pdf")
        Dim body As String = "Text" & vbCrLf & CSaveItem.LinkFor(kept) & vbCrLf & CSaveItem.LinkFor(gone) & vbCrLf
        Dim files As New List(Of String)

        ' files receives the paths whose links were taken out, which are the files to attach
        ' again.
        Dim result As String = frmUndo.TakeOutLinks(body, files)

        Assert.That(files, [Is].EqualTo(New List(Of String) From {kept}))
        Assert.That(result, [Is].EqualTo("Text" & vbCrLf & CSaveItem.LinkFor(gone) & vbCrLf))
    End Sub

    <Test>
    Public Sub FixRuleRepointsOnlyBrokenLinksWithAFileToFind()
        Dim found As String = MakeFile(Folder("search", "deep"), "lost.pdf")
        Dim existing As String = MakeFile(Folder("here"), "fine.pdf")
        ' A fine.pdf also exists under the search root, yet the existing link must not move to it:
        ' only broken links are searched for.
        MakeFile(Folder("search"), "fine.pdf")
        Dim broken As String = Path.Combine(m_home, "was", "lost.pdf")
        ' No nowhere.pdf exists under search, so this broken link has nothing to point at and
        ' stays.
        Dim nowhere As String = Path.Combine(m_home, "was", "nowhere.pdf")
        Dim body As String = CSaveItem.LinkFor(broken) & vbCrLf & CSaveItem.LinkFor(existing) & vbCrLf & CSaveItem.LinkFor(nowhere) & vbCrLf

        Dim result As String = frmFixNow.RepointLinks(body, Path.Combine(m_home, "search"))

        ' Links keep their order; only the first one changes.
        Assert.That(CSaveItem.LinksIn(result), [Is].EqualTo(New List(Of String) From {found, existing, nowhere}))
    End Sub

End Class
