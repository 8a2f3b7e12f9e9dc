Option Strict Off
Option Explicit On

Imports System.Globalization
Imports System.IO
Imports System.Text
Imports ElnetoShared.CYSUtil

''' <summary>
''' Helpers shared by the add-in's forms and its rule classes: the log file and path cleaning.
''' </summary>
Public Class GlobalShared

    Private Shared ReadOnly m_logLock As New Object

    ''' <summary>
    ''' Name of the log file in the add-in's data folder.
    ''' </summary>
    Public Const LogFileName As String = "AttachmentSavePro.log"

    ''' <summary>
    ''' Appends one line, "yyyy-MM-dd HH:mm:ss.fff  stepName: message", to AttachmentSavePro.log in
    ''' the add-in's data folder (created when missing). Logging must never break the caller, so
    ''' every failure is swallowed.
    ''' </summary>
    Public Shared Sub WriteToLog(stepName As String, message As String)
        Try
            Dim folder As String = YSUtil_GetAppDataFolder(False)
            If String.IsNullOrEmpty(folder) Then
                Exit Sub
            End If
            Dim line As String = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss.fff", CultureInfo.InvariantCulture) &
                                 "  " & stepName & ": " & message & Environment.NewLine
            SyncLock m_logLock
                Directory.CreateDirectory(folder)
                File.AppendAllText(Path.Combine(folder, LogFileName), line, New UTF8Encoding(False))
            End SyncLock
        Catch
            ' Never let logging fail the caller.
        End Try
    End Sub

    ''' <summary>
    ''' Replaces every character that cannot stand in a Windows path (control characters and
    ''' &lt; &gt; : " | ? *) with replacement. The separators \ and / are kept, and so is the colon
    ''' of a drive ("C:\"). For example "\Inbox\Re: a|b?" with "-" gives "\Inbox\Re- a-b-".
    ''' </summary>
    Public Shared Function MakeValidPath(path As String, replacement As String) As String
        If String.IsNullOrEmpty(path) Then
            Return ""
        End If
        If replacement Is Nothing Then
            replacement = ""
        End If

        Dim result As New StringBuilder(path.Length)
        Dim c As Char
        Dim i As Integer
        For i = 0 To path.Length - 1
            c = path(i)
            If AscW(c) < 32 OrElse "<>""|?*".IndexOf(c) >= 0 Then
                result.Append(replacement)
            ElseIf c = ":"c AndAlso Not (i = 1 AndAlso Char.IsLetter(path(0))) Then
                ' Only a drive letter's colon may stay.
                result.Append(replacement)
            Else
                result.Append(c)
            End If
        Next
        Return result.ToString()
    End Function

End Class
