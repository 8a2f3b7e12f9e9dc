Imports System.Diagnostics
Imports System.IO
Imports System.Text.RegularExpressions
Imports ElnetoShared.CYSUtil

''' <summary>
''' Saves one mail and/or its attachments by a rule's save options and then does the rule's
''' actions. Progress names each file as it is saved.
''' </summary>
''' <remarks>
''' A link to a saved file is written into the mail's body on a line of its own, as LinkFor
''' makes it: "&lt;" &amp; the file's file: URL &amp; "&gt;", e.g. "&lt;file:///tmp/x/a.pdf&gt;". LinksIn
''' reads the paths back out of a body (Update Now, Undo Now and Fix Now use both).
''' </remarks>
Public Class CSaveItem

#Region " Private Properties "

    Private m_olApp As Microsoft.Office.Interop.Outlook.Application
    Private m_langStrings As Dictionary(Of String, String)
    Private m_rule As CRule


    Private Const m_linkPattern As String = "<(file:[^>\r\n]+)>"

#End Region

#Region " Public Properties "

    ''' <summary>The name of the file about to be saved.</summary>
    Public Event Progress(ByVal workingOnFilename As String)

    Public Property OutlookApplication() As Microsoft.Office.Interop.Outlook.Application
        Get
            Return m_olApp
        End Get
        Set(ByVal value As Microsoft.Office.Interop.Outlook.Application)
            m_olApp = value
        End Set
    End Property

    Public Property LangStrings() As Dictionary(Of String, String)
        Get
            Return m_langStrings
        End Get
        Set(ByVal value As Dictionary(Of String, String))
            m_langStrings = value
        End Set
    End Property

    ''' <summary>
    ''' The rule to save by. The rule is handed this manager, so its SaveEmailAndAttachments
    ''' works through it.
    ''' </summary>
    Public Property Rule() As CRule
        Get
            Return m_rule
        End Get
        Set(ByVal value As CRule)
            m_rule = value
            If value IsNot Nothing Then value.SaveManager = Me
        End Set
    End Property

#End Region

#Region " Links "

    ''' <summary>The link written into a mail's body for a saved file: "&lt;file:///...&gt;".</summary>
    Public Shared Function LinkFor(ByVal path As String) As String

        Return "<" & New Uri(path).AbsoluteUri & ">"

    End Function

    ''' <summary>The paths of the files linked (in LinkFor's form) from a mail's body, in order.</summary>
    Public Shared Function LinksIn(ByVal body As String) As List(Of String)

        Dim paths As New List(Of String)

        For Each found As Match In Regex.Matches(If(body, ""), m_linkPattern)
            paths.Add(New Uri(found.Groups(1).Value).LocalPath)
        Next

        Return paths

    End Function

#End Region

    ''' <summary>
    ''' Saves the mail and/or its attachments as the rule says, then does the rule's actions.
    ''' Returns the number of files saved.
    ''' </summary>
    Public Function SaveItem(ByVal item As Object) As Integer

        Dim savedFiles As New List(Of String)
        Dim firstAttachment As Integer
        Dim failed As Boolean = False
        Dim saveFolder As String

        GlobalShared.WriteToLog("CSaveItem.SaveItem", "Rule: " & m_rule.Tag & "; Subject: " & CStr(item.Subject))

        Try
            saveFolder = FindSaveFolder(item)

            If saveFolder = "" Then
                GlobalShared.WriteToLog("CSaveItem.SaveItem", "No save folder was chosen. Skipping the item...")
                Return 0
            End If

            ' The full path, so that the links name the files plainly ("C:\Saved\" or "/home/x/Saved/").
            saveFolder = Path.GetFullPath(saveFolder)
            ' A path ending with a separator is made as a folder.
            YSUtil_MakeFullPath(saveFolder & Path.DirectorySeparatorChar)

            ' The mail first, so that it still holds the attachments.
            If m_rule.SaveOptionsSaveEmailsWanted Then
                If Not SaveEmail(item, saveFolder, savedFiles) Then failed = True
            End If

            firstAttachment = savedFiles.Count

            If m_rule.SaveOptionsSaveAttachmentsWanted Then
                If Not SaveAttachments(item, saveFolder, savedFiles) Then failed = True
            End If

            ' The program runs before the links are written, so that they point to where a
            ' built-in Move put the files.
            RunProgram(savedFiles)

            If m_rule.SaveOptionsAddURLWanted AndAlso savedFiles.Count > firstAttachment Then
                AddLinks(item, savedFiles.GetRange(firstAttachment, savedFiles.Count - firstAttachment))
            End If

        Catch ex As Exception
            GlobalShared.WriteToLog("CSaveItem.SaveItem", "Error: " & ex.Message)
            failed = True
        End Try

        DoActions(item, savedFiles.Count > 0 AndAlso Not failed)

        Return savedFiles.Count

    End Function

    ''' <summary>
    ''' The folder to save into: one asked for when the rule prompts ("" when cancelled), else
    ''' the root save folder, below it the mail's Outlook folder path when Mimic is ticked.
    ''' </summary>
    Private Function FindSaveFolder(ByVal item As Object) As String

        If m_rule.SaveOptionsPromptForSaveLocationWanted Then
            Return YSUtil_ChooseFolder_Display(0, "Choose the folder to save """ & CStr(item.Subject) & """ into:", True, m_rule.SaveOptionsRootSaveFolder)
        End If

        Dim folder As String = If(m_rule.SaveOptionsRootSaveFolder, "")

        If folder = "" Then Throw New InvalidOperationException("The rule has no root save folder.")

        If m_rule.SaveOptionsMimicWanted Then
            ' "\\Mailbox\Inbox\Sub": the first part is the mailbox.
            Dim parts As New List(Of String)(CStr(item.Parent.FolderPath).Split(New Char() {"\"c}, StringSplitOptions.RemoveEmptyEntries))

            If Not m_rule.SaveOptionsIncludeMailboxNameWanted AndAlso parts.Count > 0 Then parts.RemoveAt(0)

            For Each part As String In parts
                folder = Path.Combine(folder, YSUtil_NormalizePath(part, "-"))
            Next
        End If

        Return folder

    End Function

    Private Function SaveEmail(ByVal item As Object, ByVal saveFolder As String, ByVal savedFiles As List(Of String)) As Boolean

        Dim format As Integer = m_rule.SaveOptionsEmailFormat

        If format < 0 OrElse format >= CRule.EmailExtensions.Length Then format = Microsoft.Office.Interop.Outlook.OlSaveAsType.olMSG

        Dim subject As String = If(CStr(item.Subject), "").Trim()
        If subject = "" Then subject = "Untitled"

        Dim target As String = FreeFileName(saveFolder, FileNameFor(item, subject) & CRule.EmailExtensions(format))

        Try
            RaiseEvent Progress(Path.GetFileName(target))
            item.SaveAs(target, CType(format, Microsoft.Office.Interop.Outlook.OlSaveAsType))
            GlobalShared.WriteToLog("CSaveItem.SaveEmail", "Saved " & target)
            savedFiles.Add(target)
            Return True

        Catch ex As Exception
            GlobalShared.WriteToLog("CSaveItem.SaveEmail", "Could not save " & target & ": " & ex.Message)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Saves the attachments that the exclusion list and the OLE option let through, applies the
    ''' read/write status, and takes them out of the mail when the rule says so. False when one
    ''' could not be saved.
    ''' </summary>
    Private Function SaveAttachments(ByVal item As Object, ByVal saveFolder As String, ByVal savedFiles As List(Of String)) As Boolean

        Dim allSaved As Boolean = True
        Dim toRemove As New List(Of Integer)
        Dim index As Integer

        For index = 1 To item.Attachments.Count
            Dim attachment As Object = item.Attachments.Item(index)
            Dim fileName As String = attachment.FileName

            If CInt(attachment.Type) = Microsoft.Office.Interop.Outlook.OlAttachmentType.olOLE AndAlso Not m_rule.SaveOptionsSaveOLEAttachments Then
                GlobalShared.WriteToLog("CSaveItem.SaveAttachments", "Skipping OLE attachment " & fileName)
                Continue For
            End If

            If IsExcluded(fileName) Then
                GlobalShared.WriteToLog("CSaveItem.SaveAttachments", "Excluded: " & fileName)
                Continue For
            End If

            Dim target As String = FreeFileName(saveFolder, FileNameFor(item, Path.GetFileNameWithoutExtension(fileName)) & Path.GetExtension(fileName))

            Try
                RaiseEvent Progress(Path.GetFileName(target))
                attachment.SaveAsFile(target)
                GlobalShared.WriteToLog("CSaveItem.SaveAttachments", "Saved " & target)

                If m_rule.SaveOptionsReadWriteStatus <> CRule.ReadWriteStatus.DONT_CHANGE Then
                    Dim info As New FileInfo(target)
                    info.IsReadOnly = (m_rule.SaveOptionsReadWriteStatus = CRule.ReadWriteStatus.READ_ONLY)
                End If

                savedFiles.Add(target)
                toRemove.Add(index)

            Catch ex As Exception
                GlobalShared.WriteToLog("CSaveItem.SaveAttachments", "Could not save " & target & ": " & ex.Message)
                allSaved = False
            End Try
        Next

        If m_rule.SaveOptionsRemoveAttachmentWanted Then
            ' From the last, so that the earlier indexes stay valid.
            toRemove.Reverse()
            For Each index In toRemove
                item.Attachments.Remove(index)
            Next
        End If

        Return allSaved

    End Function

    ''' <summary>True when the exclusion list (names or patterns, separated by ; or ,) names the file.</summary>
    Private Function IsExcluded(ByVal fileName As String) As Boolean

        For Each entry As String In If(m_rule.SaveOptionsExclusionList, "").Split(New Char() {";"c, ","c}, StringSplitOptions.RemoveEmptyEntries)
            If entry.Trim() <> "" AndAlso CRule.MatchesWildcard(fileName, """" & entry.Trim() & """") Then Return True
        Next

        Return False

    End Function

    ''' <summary>
    ''' A file name (without extension) for the mail or attachment whose own name is given: the
    ''' name itself, or the rule's rename pattern when AutomaticRename is ticked.
    ''' </summary>
    Private Function FileNameFor(ByVal item As Object, ByVal originalName As String) As String

        Dim name As String = originalName

        If m_rule.SaveOptionsAutomaticRenameWanted Then
            name = If(m_rule.SaveOptionsRenamePattern, "")
            If name.Trim() = "" Then name = CRule.DefaultRenamePattern

            name = Strings.Replace(name, "%date%", CDate(item.ReceivedTime).ToString("yyyy-MM-dd"), , , CompareMethod.Text)
            name = Strings.Replace(name, "%sender%", CStr(item.SenderName), , , CompareMethod.Text)
            name = Strings.Replace(name, "%subject%", CStr(item.Subject), , , CompareMethod.Text)
            name = Strings.Replace(name, "%filename%", originalName, , , CompareMethod.Text)
        End If

        Return YSUtil_NormalizePath(name, "-")

    End Function

    ''' <summary>The path of the name in the folder, or "name (1).ext", "name (2).ext"... when taken.</summary>
    Private Shared Function FreeFileName(ByVal folder As String, ByVal fileName As String) As String

        Dim target As String = Path.Combine(folder, fileName)
        Dim number As Integer = 1

        While File.Exists(target)
            target = Path.Combine(folder, Path.GetFileNameWithoutExtension(fileName) & " (" & number & ")" & Path.GetExtension(fileName))
            number += 1
        End While

        Return target

    End Function

    ''' <summary>Writes a link to each file, each on its own line, at the top or the bottom of the body.</summary>
    Private Sub AddLinks(ByVal item As Object, ByVal files As List(Of String))

        Dim links As String = ""
        Dim body As String = If(CStr(item.Body), "")

        For Each file As String In files
            links &= LinkFor(file) & vbCrLf
        Next

        If m_rule.SaveOptionsLinkLocation = "Top" Then
            item.Body = links & body
        Else
            If body <> "" AndAlso Not body.EndsWith(vbLf) Then body &= vbCrLf
            item.Body = body & links
        End If

    End Sub

    ''' <summary>
    ''' The program action: the custom command once per file (%1 standing for the quoted path),
    ''' or the built-in Copy or Move into the rule's folder (a moved file's path is updated).
    ''' </summary>
    Private Sub RunProgram(ByVal files As List(Of String))

        If Not m_rule.ActionsExecuteProgramWanted OrElse files.Count = 0 Then Exit Sub

        Dim index As Integer

        For index = 0 To files.Count - 1
            Dim quoted As String = """" & files(index) & """"

            Try
                If m_rule.ActionsExecuteCustomWanted Then
                    Dim command As String = If(m_rule.ActionsExecuteCustom, "").Trim()
                    Dim program As String
                    Dim arguments As String

                    ' "C:\Program Files\x.exe" %1  or  x.exe %1
                    If command.StartsWith("""") AndAlso command.IndexOf(""""c, 1) > 0 Then
                        program = command.Substring(1, command.IndexOf(""""c, 1) - 1)
                        arguments = command.Substring(command.IndexOf(""""c, 1) + 1).Trim()
                    ElseIf command.Contains(" ") Then
                        program = command.Substring(0, command.IndexOf(" "c))
                        arguments = command.Substring(command.IndexOf(" "c) + 1).Trim()
                    Else
                        program = command
                        arguments = ""
                    End If

                    If arguments.Contains("%1") Then
                        arguments = arguments.Replace("""%1""", quoted).Replace("%1", quoted)
                    Else
                        arguments = (arguments & " " & quoted).Trim()
                    End If

                    GlobalShared.WriteToLog("CSaveItem.RunProgram", "Running " & program & " " & arguments)
                    Process.Start(program, arguments)

                Else
                    Dim destination As String = Path.GetFullPath(m_rule.ActionsExecuteBuiltInFolder)

                    YSUtil_MakeFullPath(destination & Path.DirectorySeparatorChar)
                    Dim target As String = FreeFileName(destination, Path.GetFileName(files(index)))

                    If m_rule.ActionsExecuteBuiltInCommand = "Move" Then
                        File.Move(files(index), target)
                        files(index) = target
                    Else
                        File.Copy(files(index), target)
                    End If

                    GlobalShared.WriteToLog("CSaveItem.RunProgram", m_rule.ActionsExecuteBuiltInCommand & " " & quoted & " to " & target)
                End If

            Catch ex As Exception
                GlobalShared.WriteToLog("CSaveItem.RunProgram", "Error with " & quoted & ": " & ex.Message)
            End Try
        Next

    End Sub

    ''' <summary>
    ''' The rule's actions on the mail: the success or failure category, read or unread, then the
    ''' mail's changes are saved and it is deleted or moved (only after a successful save).
    ''' </summary>
    Private Sub DoActions(ByVal item As Object, ByVal succeeded As Boolean)

        Try
            If succeeded AndAlso m_rule.ActionsCategorySuccessfulWanted Then
                AddCategory(item, m_rule.ActionsCategoriesSuccessful)
            ElseIf Not succeeded AndAlso m_rule.ActionsCategoryFailureWanted Then
                AddCategory(item, m_rule.ActionsCategoriesFailure)
            End If

            item.UnRead = (m_rule.ActionsPostProcessEmail <> CRule.ReadStatus.LEAVE_MARK_AS_READ_ALONE)

            item.Save()

            If succeeded AndAlso m_rule.ActionsDeleteWanted Then
                GlobalShared.WriteToLog("CSaveItem.DoActions", "Deleting the email")
                item.Delete()

            ElseIf succeeded AndAlso m_rule.ActionsMoveToFolderWanted Then
                GlobalShared.WriteToLog("CSaveItem.DoActions", "Moving the email to " & m_rule.ActionsMoveToFolderName)
                item.Move(SessionOf(item).GetFolderFromID(m_rule.ActionsMoveToFolderEntryId, m_rule.ActionsMoveToFolderStoreId))

            End If

        Catch ex As Exception
            GlobalShared.WriteToLog("CSaveItem.DoActions", "Error: " & ex.Message)
        End Try

    End Sub

    Private Shared Sub AddCategory(ByVal item As Object, ByVal category As String)

        If Not CRule.IsCategory(category) OrElse category.Trim() = "" Then Exit Sub

        Dim current As String = If(CStr(item.Categories), "")

        For Each name As String In current.Split(","c)
            If String.Equals(name.Trim(), category, StringComparison.OrdinalIgnoreCase) Then Exit Sub
        Next

        item.Categories = If(current.Trim() = "", category, current & ", " & category)

    End Sub

    ''' <summary>The MAPI namespace: the application's, else the one above the mail's store folder.</summary>
    Private Function SessionOf(ByVal item As Object) As Object

        If m_olApp IsNot Nothing Then Return m_olApp.GetNamespace("MAPI")

        Dim parent As Object = item.Parent
        While TypeOf parent Is Microsoft.Office.Interop.Outlook.MAPIFolder
            parent = parent.Parent
        End While

        Return parent

    End Function

End Class
