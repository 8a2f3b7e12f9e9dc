Option Strict Off
Option Explicit On

Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports ElnetoShared.CYSUtil

''' <summary>
''' Helpers shared by the add-in's forms and its rule classes: the log file and path cleaning.
''' </summary>
Public Class GlobalShared

    ''' <summary>
    ''' Appends one line, "yyyy-MM-dd HH:mm:ss.fff  stepName: message", to AttachmentSavePro.log in
    ''' the add-in's data folder. Logging must never break the caller, so every failure is swallowed.
    ''' </summary>
    Public Shared Sub WriteToLog(stepName As String, message As String)
        Try
            Dim line As String = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss.fff", CultureInfo.InvariantCulture) &
                                 "  " & stepName & ": " & message & Environment.NewLine
            File.AppendAllText(YSUtil_GetAppDataFolder(False) & "AttachmentSavePro.log", line, New UTF8Encoding(False))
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
        Return Regex.Replace(If(path, ""), "[\x00-\x1F<>""|?*]|(?<!^[A-Za-z]):", If(replacement, ""))
    End Function

End Class
