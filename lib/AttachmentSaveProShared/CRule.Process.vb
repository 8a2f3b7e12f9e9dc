Imports System.Text.RegularExpressions

''' <summary>
''' The rule's processing half: which mails it takes (IsAMatch) and handing a matching mail to
''' its save manager (SaveEmailAndAttachments). The model and its XML live in CRule.vb.
''' </summary>
Partial Public Class CRule

    ''' <summary>
    ''' True when the item is a mail and the rule's conditions hold for it. "All Incoming Emails"
    ''' takes every mail; otherwise every ticked condition must hold (they are ANDed). Values are
    ''' compared without regard to case, * and ? are wildcards, and a value in quotes must match
    ''' the whole field.
    ''' </summary>
    Public Function IsAMatch(ByVal item As Object) As Boolean

        On Error GoTo Bye

        If item Is Nothing Then Return False
        If CInt(item.Class) <> Microsoft.Office.Interop.Outlook.OlObjectClass.olMail Then Return False

        If ConditionTypeAllWanted Then Return True

        If ConditionTypeSubjectWanted AndAlso Not MatchesWildcard(item.Subject, ConditionSubjectValue) Then Return False
        If ConditionTypeSenderNameWanted AndAlso Not MatchesWildcard(item.SenderName, ConditionSenderNameValue) Then Return False
        If ConditionTypeSenderAddressWanted AndAlso Not MatchesWildcard(item.SenderEmailAddress, ConditionSenderAddressValue) Then Return False

        If ConditionTypeToWanted Then
            If Not (MatchesWildcard(item.To, ConditionToValue) OrElse MatchesWildcard(item.CC, ConditionToValue)) Then Return False
        End If

        If ConditionTypeFilenameWanted OrElse ConditionTypeAttachmentSizeWanted Then
            Dim nameFound As Boolean = False
            Dim sizeFound As Boolean = False
            Dim limit As Double = Val(ConditionAttachmentSizeValue) * 1024
            Dim attachment As Object

            For Each attachment In item.Attachments
                If MatchesWildcard(attachment.FileName, ConditionFilenameValue) Then nameFound = True

                If ConditionAttachmentSizeQuantifierValue = "Less" Then
                    If CDbl(attachment.Size) < limit Then sizeFound = True
                Else
                    If CDbl(attachment.Size) > limit Then sizeFound = True
                End If
            Next

            If ConditionTypeFilenameWanted AndAlso Not nameFound Then Return False
            If ConditionTypeAttachmentSizeWanted AndAlso Not sizeFound Then Return False
        End If

        ' The age is counted in days from the time the mail was received.
        Dim age As Double = (Now - CDate(item.ReceivedTime)).TotalDays

        If ConditionTypeEmailAgeOverWanted AndAlso Not age > Val(ConditionEmailAgeOverValue) Then Return False
        If ConditionTypeEmailAgeUnderWanted AndAlso Not age < Val(ConditionEmailAgeUnderValue) Then Return False

        Return True

Bye:
        GlobalShared.WriteToLog("CRule.IsAMatch", "Error: " & Err.Description)
        Return False

    End Function

    ''' <summary>
    ''' Saves the mail and/or its attachments as the rule's save options say, then does the rule's
    ''' actions. The work goes through SaveManager (a new CSaveItem when none was set), so the
    ''' manager's Progress event names each file. Returns the number of files saved.
    ''' </summary>
    Public Function SaveEmailAndAttachments(ByVal langStrings As Dictionary(Of String, String), ByVal item As Object) As Integer

        If SaveManager Is Nothing Then
            Dim manager As New CSaveItem
            ' The Rule setter hands the manager to this rule.
            manager.Rule = Me
        End If

        If langStrings IsNot Nothing Then SaveManager.LangStrings = langStrings

        Return SaveManager.SaveItem(item)

    End Function

    ''' <summary>
    ''' Compares a field with a condition value: case does not matter, * and ? are wildcards, the
    ''' value may occur anywhere in the field unless it is in quotes, when it must match the whole
    ''' field.
    ''' </summary>
    Friend Shared Function MatchesWildcard(ByVal field As Object, ByVal value As String) As Boolean

        Dim text As String = If(field Is Nothing, "", CStr(field))
        Dim wanted As String = If(value, "").Trim()
        Dim wholeField As Boolean = False

        If wanted.Length >= 2 AndAlso wanted.StartsWith("""") AndAlso wanted.EndsWith("""") Then
            wanted = wanted.Substring(1, wanted.Length - 2)
            wholeField = True
        End If

        Dim pattern As String = Regex.Escape(wanted).Replace("\*", ".*").Replace("\?", ".")

        If wholeField Then pattern = "^" & pattern & "$"

        Return Regex.IsMatch(text, pattern, RegexOptions.IgnoreCase Or RegexOptions.Singleline)

    End Function

End Class
