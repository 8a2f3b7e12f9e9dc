Imports ElnetoInterfaceEngine
Imports ElnetoShared.CYSUtil
Imports AttachmentSavePro.AttachmentSaveProShared

''' <summary>
''' The part the batch tools share (Update Now, Undo Now, Fix Now): the folder list filled by
''' Choose Folder... and Choose Multi Folder..., the run over every mail of those folders with
''' progress and Cancel, and OK. A mail counts as processed when Process Now added links to saved
''' files to its body; only those mails are handed to ProcessMail, which each tool overrides.
''' </summary>
Partial Friend Class frmBatchTool
    Inherits System.Windows.Forms.Form

#Region " Private Properties "

    Private m_olApp As Microsoft.Office.Interop.Outlook.Application
    Private m_engine As IEngineAPI
    Private m_folderList As New Dictionary(Of String, ElnetoShared.CFolder)
    Private m_keepGoing As Boolean
    Private m_running As Boolean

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

    Public Property OutlookApplication() As Microsoft.Office.Interop.Outlook.Application
        Get

            Return m_olApp

        End Get
        Set(ByVal value As Microsoft.Office.Interop.Outlook.Application)

            m_olApp = value

        End Set
    End Property

    ''' <summary>
    ''' The chosen Outlook folders, keyed EntryId &amp; ":" &amp; StoreId. Never Nothing.
    ''' </summary>
    Friend ReadOnly Property FolderList() As Dictionary(Of String, ElnetoShared.CFolder)
        Get

            Return m_folderList

        End Get
    End Property

#End Region

#Region " What each tool adds "

    ''' <summary>
    ''' Checks the tool's own inputs before a run; False (after telling the user why) stops it.
    ''' </summary>
    Protected Overridable Function PrepareRun() As Boolean

        Return True

    End Function

    ''' <summary>
    ''' Does the tool's work on one processed mail. Returns True when the mail was changed, which
    ''' makes the run save it.
    ''' </summary>
    Protected Overridable Function ProcessMail(ByVal mail As Microsoft.Office.Interop.Outlook.MailItem) As Boolean

        Return False

    End Function

    ''' <summary>
    ''' Lets the user choose a folder on disk for one of the tool's text boxes. The box's text is
    ''' the start folder; it is replaced only when a folder is chosen.
    ''' </summary>
    Protected Sub ChooseDiskFolder(ByVal target As System.Windows.Forms.TextBox, ByVal title As String)

        On Error GoTo Bye

        Dim startFolder As String = target.Text
        Dim chosen As String

        If startFolder = "" Then
            startFolder = YSUtil_GetAppDataFolder(False)

        End If

        chosen = YSUtil_ChooseFolder_Display(0, title, True, startFolder)

        If chosen <> "" Then
            target.Text = chosen

        End If

        Exit Sub

Bye:
        YSUtil_MsgBox("Error occurred.  Reason: " & Err.Description, , "AttachmentSavePro." & Name & ".ChooseDiskFolder")
        Err.Clear()

    End Sub

#End Region

    Private Sub frmBatchTool_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        YSUtil_SetTheme(Me)

        ' Engine.olApp is the fallback when OutlookApplication was not set before Load.
        If m_olApp Is Nothing Then
            If m_engine Is Nothing Then
                YSUtil_MsgBox("Error occurred.  No valid Outlook object was found.", MsgBoxResult.Ok, Name & ".Load")

            Else
                m_olApp = m_engine.olApp

            End If

        End If

        LoadIt()

    End Sub

    Private Sub frmBatchTool_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' A close in the middle of a run stops it after the current mail.
        m_keepGoing = False

    End Sub

    Private Sub frmBatchTool_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        ' Esc closes the form, as in Process Now.
        If eventArgs.KeyChar = ChrW(27) And Not m_running Then Close()

    End Sub

    Private Sub cmdSingleFolder_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSingleFolder.Click

        PickFolders(False)

    End Sub

    Private Sub cmdMultiFolder_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMultiFolder.Click

        PickFolders(True)

    End Sub

    Private Sub PickFolders(ByVal multiSelect As Boolean)

        On Error GoTo Bye

        Dim extendedProperties As New ElnetoShared.CExtendedMAPIProperties

        ' The list box is refreshed only when the picker returns True.
        If extendedProperties.PickOutlookFolders(m_olApp, multiSelect, m_folderList, "Choose the folders whose emails should be worked on:", "") Then
            LoadIt()

        End If

        extendedProperties = Nothing

        Exit Sub

Bye:
        YSUtil_MsgBox("Error occurred.  Reason: " & Err.Description, , "AttachmentSavePro." & Name & ".ChooseFolder")
        Err.Clear()

    End Sub

    Private Sub LoadIt()

        lstFolderName.Items.Clear()

        For Each folder As ElnetoShared.CFolder In m_folderList.Values
            lstFolderName.Items.Add(folder.Name)

        Next

    End Sub

    Private Sub cmdRun_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRun.Click

        RunTool()

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click

        ' The run reads this flag after each mail.
        m_keepGoing = False

        GlobalShared.WriteToLog(Name, "Cancel requested...")

    End Sub

    ''' <summary>
    ''' cmdOK has DialogResult OK, so the dialog closes.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click

        Close()

    End Sub

    ''' <summary>
    ''' Runs the tool over every mail of the chosen folders and ends with "Processing complete".
    ''' Returns the number of mails changed and saved.
    ''' </summary>
    Friend Function RunTool() As Integer

        Dim olNS As Microsoft.Office.Interop.Outlook.NameSpace
        Dim olFolder As Microsoft.Office.Interop.Outlook.MAPIFolder
        Dim olItems As Microsoft.Office.Interop.Outlook.Items
        Dim olItem As Object
        Dim index As Integer
        Dim changed As Integer = 0

        On Error GoTo Bye

        If m_folderList.Count = 0 Then
            YSUtil_MsgBox("Please choose at least one Outlook folder first.", , Text)
            Return 0

        End If

        If Not PrepareRun() Then
            Return 0

        End If

        SendStatus("Busy")
        SetRunning(True)

        olNS = m_olApp.GetNamespace("MAPI")

        For Each folder As ElnetoShared.CFolder In m_folderList.Values

            olFolder = FindFolder(olNS, folder)

            If olFolder Is Nothing Then
                GlobalShared.WriteToLog(Name, "Could not find folder " & folder.Name & ".  Skipping it...")

            Else
                lblFolder.Text = olFolder.Name
                olItems = olFolder.Items

                ProgressBar1.Minimum = 0
                ProgressBar1.Maximum = Math.Max(olItems.Count, 1)
                ProgressBar1.Value = 0
                Application.DoEvents()

                For index = 1 To olItems.Count
                    olItem = olItems.Item(index)

                    ' Mails only: meeting requests, contacts and the like are left alone.
                    If TypeOf olItem Is Microsoft.Office.Interop.Outlook.MailItem Then
                        If ProcessOneMail(olItem) Then
                            changed += 1

                        End If

                    End If

                    olItem = Nothing
                    ProgressBar1.Value = index
                    ' Lets a click on Cancel reach cmdCancel_Click.
                    Application.DoEvents()

                    If Not m_keepGoing Then Exit For

                Next

                olItems = Nothing
                olFolder = Nothing

            End If

            If Not m_keepGoing Then Exit For

        Next

        lblFolder.Text = "Done"
        lblDetails.Text = changed & " email(s) changed."
        Application.DoEvents()

        SetRunning(False)
        SendStatus("Ready")

        MsgBox("Processing complete", , "Attachment Save Processing Status")

        Return changed

Bye:
        SetRunning(False)
        SendStatus("Ready")

        YSUtil_MsgBox("Error occurred.  Reason: " & Err.Description, , "AttachmentSavePro." & Name)

        Return changed

    End Function

    ''' <summary>
    ''' Hands one mail to the tool when it is a processed one (its body holds links to saved files)
    ''' and saves it when the tool changed it. A failure is logged and the run goes on.
    ''' </summary>
    Private Function ProcessOneMail(ByVal mail As Microsoft.Office.Interop.Outlook.MailItem) As Boolean

        On Error GoTo Bye

        Dim links As List(Of String) = CSaveItem.LinksIn(If(mail.Body, ""))

        If links.Count = 0 Then
            Return False

        End If

        ' The files of this mail's links are the ones being worked on.
        lblDetails.Text = String.Join("; ", links.ConvertAll(New Converter(Of String, String)(AddressOf FileNameOf)).ToArray())
        lblDetails.Refresh()

        If ProcessMail(mail) Then
            mail.Save()
            Return True

        End If

        Return False

Bye:
        GlobalShared.WriteToLog(Name, "Email '" & mail.Subject & "' skipped: " & Err.Description)
        Err.Clear()

        Return False

    End Function

    ''' <summary>
    ''' The folder by its entry and store IDs; Nothing when it was moved or deleted.
    ''' </summary>
    Private Function FindFolder(ByVal olNS As Microsoft.Office.Interop.Outlook.NameSpace, ByVal folder As ElnetoShared.CFolder) As Microsoft.Office.Interop.Outlook.MAPIFolder

        On Error GoTo Bye

        If folder.StoreId <> "" Then
            Return olNS.GetFolderFromID(folder.EntryId, folder.StoreId)

        End If

        Return olNS.GetFolderFromID(folder.EntryId)

Bye:
        Err.Clear()

        Return Nothing

    End Function

    Private Sub SetRunning(ByVal running As Boolean)

        m_running = running
        m_keepGoing = running

        cmdRun.Enabled = Not running
        cmdSingleFolder.Enabled = Not running
        cmdMultiFolder.Enabled = Not running
        cmdOK.Enabled = Not running
        fraOptions.Enabled = Not running
        cmdCancel.Enabled = running

    End Sub

    ''' <summary>
    ''' Tells the engine the add-in is busy or ready again, as Process Now does.
    ''' </summary>
    Private Sub SendStatus(ByVal status As String)

        If Not m_engine Is Nothing Then
            m_engine.YSSendMessageToModule("EngineQueue", "AttachmentSavePro; Status:" & status)

        End If

    End Sub

    ''' <summary>
    ''' The last part of a path, whichever separator it uses.
    ''' </summary>
    Friend Shared Function FileNameOf(ByVal path As String) As String

        Return path.Substring(path.LastIndexOfAny(New Char() {"\"c, "/"c}) + 1)

    End Function

End Class
