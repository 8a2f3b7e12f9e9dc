Imports System.IO
Imports System.Reflection
Imports AttachmentSaveProProp

''' <summary>
''' What the tests share: a scratch HOME for every test, so settings (~/.mono/registry) and the
''' add-in's data folder never leak between runs, and a copy of the sample mailbox.
''' </summary>
Public Module TestSupport

    Public Function ScratchHome() As String
        Dim home As String = Path.Combine(Path.GetTempPath(), "asp-tests-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(home)
        Environment.SetEnvironmentVariable("HOME", home)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(home, ".config"))
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Path.Combine(home, ".local", "share"))
        Return home
    End Function

    ''' <summary>A private copy of the sample mailbox shipped beside Stubs.dll.</summary>
    Public Function CopyOfSampleMailbox(home As String) As String
        Dim target As String = Path.Combine(home, "mailbox.xml")
        File.Copy(Path.Combine(Path.GetDirectoryName(GetType(ElnetoInterfaceEngine.CSIEngine).Assembly.Location), "SampleMailbox.xml"), target, True)
        Return target
    End Function

    ''' <summary>Calls a private member of the program's own classes, as its event wiring would.</summary>
    Public Function CallPrivate(target As Object, name As String, ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(target, args)
    End Function

    Public Function GetPrivate(target As Object, name As String) As Object
        Dim t As Type = target.GetType()
        Do
            ' A WithEvents field is kept under its name with a leading underscore.
            Dim f As FieldInfo = If(t.GetField(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance),
                                    t.GetField("_" & name, BindingFlags.NonPublic Or BindingFlags.Instance))
            If f IsNot Nothing Then Return f.GetValue(target)
            t = t.BaseType
        Loop While t IsNot Nothing
        Return Nothing
    End Function

End Module

''' <summary>
''' Answers the modal dialogs (MsgBox, file and folder dialogs, pickers) that a code path opens,
''' in order: each new modal form is handed to the next answer. An answer is a button's text or a
''' function that handles the form itself. What each dialog said is kept in Seen.
''' </summary>
Public Class DialogAnswerer
    Implements IDisposable

    Private ReadOnly m_timer As New Timer With {.Interval = 100}
    Private ReadOnly m_answers As New Queue(Of Func(Of Form, Boolean))
    Private ReadOnly m_done As New HashSet(Of Form)
    Public ReadOnly Seen As New List(Of String)
    ' Only the newest answerer answers; one made in a SetUp closes what a test did not expect.
    Private Shared ReadOnly s_active As New List(Of DialogAnswerer)

    Public Sub New(ParamArray answers() As Object)
        For Each answer As Object In answers
            If TypeOf answer Is String Then
                Dim text As String = answer
                m_answers.Enqueue(Function(f) ClickButton(f, text))
            Else
                m_answers.Enqueue(answer)
            End If
        Next
        s_active.Add(Me)
        AddHandler m_timer.Tick, AddressOf Answer
        m_timer.Start()
    End Sub

    Private Sub Answer(sender As Object, e As EventArgs)
        If s_active.Last() IsNot Me Then Return
        For Each f As Form In New ArrayList(Application.OpenForms)
            If f.Modal AndAlso f.Visible AndAlso Not m_done.Contains(f) Then
                m_done.Add(f)
                Dim message As Object = GetPrivate(f, "msgbox_text")
                Seen.Add(f.Text & ": " & If(message, ""))
                ' Answered after this tick returns, so a dialog that the answer opens is answered too.
                If m_answers.Count > 0 Then
                    Dim reply As Func(Of Form, Boolean) = m_answers.Dequeue()
                    f.BeginInvoke(New Action(Sub() reply(f)))
                Else
                    f.BeginInvoke(New Action(AddressOf f.Close))
                End If
            End If
        Next
    End Sub

    Public Shared Function ClickButton(f As Control, text As String) As Boolean
        For Each c As Control In f.Controls
            If TypeOf c Is IButtonControl AndAlso c.Text.Replace("&", "") = text Then
                CType(c, IButtonControl).PerformClick()
                Return True
            End If
            If ClickButton(c, text) Then Return True
        Next
        Return False
    End Function

    ''' <summary>Types a full path into a file dialog's name box and accepts it.</summary>
    Public Shared Function FileName(path As String) As Func(Of Form, Boolean)
        Return Function(f)
                   For Each c As Control In f.Controls
                       If TypeOf c Is ComboBox AndAlso CType(c, ComboBox).DropDownStyle = ComboBoxStyle.DropDown Then c.Text = path
                   Next
                   Return ClickButton(f, "Save") OrElse ClickButton(f, "Open")
               End Function
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        m_timer.Stop()
        m_timer.Dispose()
        s_active.Remove(Me)
        For Each text As String In Seen
            Console.WriteLine("dialog: " & text)
        Next
    End Sub
End Class

''' <summary>
''' The host's side of the page: what the program that loads UC1 hands in (Engine,
''' OutlookApplication, OnStatusChange), counting the page's status changes.
''' </summary>
Public Class TestHost
    Public Property Engine As ElnetoInterfaceEngine.IEngineAPI
    Public Property OutlookApplication As Microsoft.Office.Interop.Outlook.Application
    Public StatusChanges As Integer

    Public Sub New(mailboxPath As String)
        OutlookApplication = New Microsoft.Office.Interop.Outlook.Application(mailboxPath)
        Engine = New ElnetoInterfaceEngine.CSIEngine(OutlookApplication)
    End Sub

    Public Sub OnStatusChange()
        StatusChanges += 1
    End Sub

    ''' <summary>Shows the page in a window the way the host does: SetHost, then show.</summary>
    Public Function ShowPage(ByRef window As Form) As UC1
        Dim page As New UC1
        Dim api As ElnetoInterfaceEngine.IModulePropAPI = page
        api.SetHost(Me)
        window = New Form
        window.Controls.Add(page)
        window.Show()
        Application.DoEvents()
        Return page
    End Function
End Class

''' <summary>
''' What the page's fixtures share: a scratch home, a host over a copy of the sample mailbox, and
''' a guard that closes (and reports) any dialog a test did not expect.
''' </summary>
Public MustInherit Class HostFixture
    Protected m_home As String
    Protected m_host As TestHost
    Protected m_guard As DialogAnswerer

    <NUnit.Framework.SetUp>
    Public Sub StartHost()
        m_home = ScratchHome()
        m_host = New TestHost(CopyOfSampleMailbox(m_home))
        m_guard = New DialogAnswerer()
    End Sub

    <NUnit.Framework.TearDown>
    Public Sub CloseWindows()
        m_guard.Dispose()
        For Each f As Form In New ArrayList(Application.OpenForms)
            f.Dispose()
        Next
    End Sub
End Class
