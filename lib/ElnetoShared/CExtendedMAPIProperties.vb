Imports System.Drawing

''' <summary>
''' Outlook folder choices over the MAPI namespace. Outlook objects are late bound (Object), so
''' any object with Outlook's Application/NameSpace/MAPIFolder members will do.
''' </summary>
Public Class CExtendedMAPIProperties

    ''' <summary>
    ''' Shows a modal dialog (frmPickOutlookFolders) titled caption, listing every folder of
    ''' olApp.GetNamespace("MAPI").Folders, recursively, by FolderPath. The folders already in
    ''' <paramref name="folders"/> are checked. With multiSelect False only one folder can be
    ''' checked at a time.
    ''' OK replaces the dictionary's content with the checked folders (CFolder with Name, EntryId
    ''' and StoreId, keyed EntryId &amp; ":" &amp; StoreId) and returns True. Cancel (or closing the
    ''' dialog) returns False and leaves the dictionary as it was.
    ''' </summary>
    ''' <param name="olApp">The Outlook Application.</param>
    ''' <param name="multiSelect">True lets several folders be checked; False only one.</param>
    ''' <param name="folders">The current choice, read and replaced; made when Nothing.</param>
    ''' <param name="caption">The dialog's title.</param>
    ''' <param name="unused">Not used.</param>
    Public Function PickOutlookFolders(ByVal olApp As Object, ByVal multiSelect As Boolean, ByRef folders As Dictionary(Of String, CFolder), ByVal caption As String, ByVal unused As String) As Boolean

        If folders Is Nothing Then
            folders = New Dictionary(Of String, CFolder)

        End If

        Dim available As New List(Of CFolder)
        Dim paths As New List(Of String)
        Dim olNS As Object = olApp.GetNamespace("MAPI")

        AddFolders(olNS.Folders, available, paths)

        Using picker As New frmPickOutlookFolders()
            picker.Text = caption
            picker.lstFolders.CheckOnClick = True
            picker.MultiSelect = multiSelect

            For index As Integer = 0 To available.Count - 1
                ' With a single choice only the first folder already chosen is checked.
                Dim isChosen As Boolean = folders.ContainsKey(available(index).EntryId & ":" & available(index).StoreId) AndAlso
                                          (multiSelect OrElse picker.lstFolders.CheckedIndices.Count = 0)
                picker.lstFolders.Items.Add(paths(index), isChosen)

            Next

            If picker.ShowDialog() <> DialogResult.OK Then
                Return False

            End If

            folders.Clear()

            For Each index As Integer In picker.lstFolders.CheckedIndices
                Dim chosen As CFolder = available(index)

                If Not folders.ContainsKey(chosen.EntryId & ":" & chosen.StoreId) Then
                    folders.Add(chosen.EntryId & ":" & chosen.StoreId, chosen)

                End If

            Next

        End Using

        Return True

    End Function

    ''' <summary>Adds each folder of the collection, then its subfolders, depth first.</summary>
    Private Sub AddFolders(ByVal olFolders As Object, ByVal available As List(Of CFolder), ByVal paths As List(Of String))

        For Each olFolder As Object In olFolders
            Dim folder As New CFolder
            folder.Name = olFolder.Name
            folder.EntryId = olFolder.EntryID
            folder.StoreId = olFolder.StoreID
            available.Add(folder)
            paths.Add(olFolder.FolderPath)

            AddFolders(olFolder.Folders, available, paths)

        Next

    End Sub

End Class

''' <summary>
''' The dialog of PickOutlookFolders: a CheckedListBox lstFolders of folder paths, and the buttons
''' cmdOK (DialogResult OK, AcceptButton) and cmdCancel (DialogResult Cancel, CancelButton).
''' When MultiSelect is False, checking a folder unchecks the others.
''' </summary>
Friend Class frmPickOutlookFolders
    Inherits Form

    Friend WithEvents lstFolders As CheckedListBox
    Friend WithEvents cmdOK As Button
    Friend WithEvents cmdCancel As Button

    ''' <summary>True lets several folders be checked at once.</summary>
    Friend MultiSelect As Boolean

    Public Sub New()

        lstFolders = New CheckedListBox
        cmdOK = New Button
        cmdCancel = New Button

        SuspendLayout()

        lstFolders.Name = "lstFolders"
        lstFolders.IntegralHeight = False
        lstFolders.Location = New Point(12, 12)
        lstFolders.Size = New Size(400, 300)
        lstFolders.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        lstFolders.TabIndex = 0

        cmdOK.Name = "cmdOK"
        cmdOK.Text = "OK"
        cmdOK.DialogResult = DialogResult.OK
        cmdOK.Location = New Point(256, 322)
        cmdOK.Size = New Size(75, 24)
        cmdOK.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        cmdOK.TabIndex = 1

        cmdCancel.Name = "cmdCancel"
        cmdCancel.Text = "Cancel"
        cmdCancel.DialogResult = DialogResult.Cancel
        cmdCancel.Location = New Point(337, 322)
        cmdCancel.Size = New Size(75, 24)
        cmdCancel.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        cmdCancel.TabIndex = 2

        Name = "frmPickOutlookFolders"
        ClientSize = New Size(424, 358)
        Controls.Add(lstFolders)
        Controls.Add(cmdOK)
        Controls.Add(cmdCancel)
        AcceptButton = cmdOK
        CancelButton = cmdCancel
        FormBorderStyle = FormBorderStyle.Sizable
        MinimizeBox = False
        MaximizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent

        ResumeLayout(False)

        CYSUtil.YSUtil_SetTheme(Me)

    End Sub

    Private Sub lstFolders_ItemCheck(ByVal sender As Object, ByVal e As ItemCheckEventArgs) Handles lstFolders.ItemCheck

        ' Single choice: a newly checked folder unchecks the one checked before.
        If Not MultiSelect AndAlso e.NewValue = CheckState.Checked Then

            For index As Integer = 0 To lstFolders.Items.Count - 1

                If index <> e.Index AndAlso lstFolders.GetItemChecked(index) Then
                    lstFolders.SetItemChecked(index, False)

                End If

            Next

        End If

    End Sub

End Class
