Imports System.Drawing
Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices

''' <summary>
''' The maker's shared helpers. Every member is Shared, and the add-in imports the class
''' (Imports ElnetoShared.CYSUtil) to call them unqualified.
''' </summary>
Public Class CYSUtil

    ''' <summary>The name of the add-in's own folder under the user's application data.</summary>
    Private Const m_addInFolderName As String = "AttachmentSavePro"

    ''' <summary>The settings name used when no program entry assembly can be found (a COM host).</summary>
    Private Const m_defaultAppTitle As String = "Elneto"

    ''' <summary>The one look of the add-in: the designers' font and the Office 2007 blue background.</summary>
    Private Shared ReadOnly m_themeFontName As String = "Microsoft Sans Serif"
    Private Const m_themeFontSize As Single = 8.25!
    Private Shared ReadOnly m_themeBackColor As Color = Color.FromArgb(234, 241, 250)
    Private Shared ReadOnly m_themeForeColor As Color = SystemColors.ControlText

    ''' <summary>
    ''' Shows a message with an OK button and returns the answer.
    ''' The callers pass MsgBoxResult.Ok, 0, Nothing or nothing at all as the second argument, all
    ''' meaning "an OK button", so the button bits are always OK only; other style bits (icons)
    ''' are kept. With only an OK button the answer is always OK, also when the box is closed
    ''' another way (Mono's message box reports Cancel then).
    ''' </summary>
    ''' <param name="prompt">The message.</param>
    ''' <param name="buttons">The style; its button bits are ignored.</param>
    ''' <param name="title">The title of the box; Nothing shows the program's title.</param>
    Public Shared Function YSUtil_MsgBox(ByVal prompt As Object, Optional ByVal buttons As MsgBoxStyle = MsgBoxStyle.OkOnly, Optional ByVal title As Object = Nothing) As MsgBoxResult

        Dim style As MsgBoxStyle = (buttons And Not CType(&HF, MsgBoxStyle)) Or MsgBoxStyle.OkOnly

        MsgBox(prompt, style, title)

        Return MsgBoxResult.Ok

    End Function

    ''' <summary>
    ''' Gives the form, page or user control and all its child controls, recursively, the add-in's
    ''' one look: one font (each control keeps its bold/italic style) and the same background and
    ''' text colours. Input controls (text boxes, lists, combos, grids) get the window colours
    ''' and buttons keep their own face.
    ''' </summary>
    Public Shared Sub YSUtil_SetTheme(ByVal control As Control)

        If control Is Nothing Then Exit Sub

        control.Font = New Font(m_themeFontName, m_themeFontSize, control.Font.Style, GraphicsUnit.Point)

        If TypeOf control Is TextBoxBase OrElse TypeOf control Is ListControl OrElse TypeOf control Is DataGridView OrElse
           TypeOf control Is ListView OrElse TypeOf control Is TreeView OrElse TypeOf control Is UpDownBase Then
            ' Input controls: window colours.
            control.BackColor = SystemColors.Window
            control.ForeColor = SystemColors.WindowText

        ElseIf TypeOf control Is ButtonBase AndAlso Not (TypeOf control Is CheckBox OrElse TypeOf control Is RadioButton) OrElse
               TypeOf control Is ProgressBar Then
            ' Buttons and progress bars keep their own face.

        Else
            control.BackColor = m_themeBackColor
            control.ForeColor = m_themeForeColor

        End If

        For Each child As Control In control.Controls
            YSUtil_SetTheme(child)

        Next

    End Sub

    ''' <summary>
    ''' Fills the dictionary (made when Nothing) from the module's language-strings file,
    ''' &lt;moduleName&gt;.lang.txt, looked for beside this assembly and then in the program's base
    ''' folder. Each line is id=text; the text is everything after the first "=", kept as written
    ''' (trailing spaces count). Blank lines, lines without "=" and lines starting with ";" are
    ''' skipped. A missing file leaves the dictionary as it was.
    ''' </summary>
    Public Shared Sub YSUtil_LoadLanguageStrings(ByRef dict As Dictionary(Of String, String), ByVal moduleName As String)

        If dict Is Nothing Then
            dict = New Dictionary(Of String, String)

        End If

        Dim fileName As String = moduleName & ".lang.txt"
        Dim candidates As String() = {Path.Combine(Path.GetDirectoryName(GetType(CYSUtil).Assembly.Location), fileName),
                                      Path.Combine(AppDomain.CurrentDomain.BaseDirectory, fileName)}

        For Each candidate As String In candidates

            If File.Exists(candidate) Then

                For Each line As String In File.ReadAllLines(candidate, System.Text.Encoding.UTF8)
                    Dim equalsAt As Integer = line.IndexOf("="c)

                    If equalsAt > 0 AndAlso Not line.StartsWith(";") Then
                        dict(line.Substring(0, equalsAt).Trim()) = line.Substring(equalsAt + 1)

                    End If

                Next

                Exit Sub

            End If

        Next

    End Sub

    ''' <summary>
    ''' The language string with that id; "" when the id is absent or the dictionary is Nothing.
    ''' </summary>
    Public Shared Function YSUtil_GetHelpForControl(ByVal dict As Dictionary(Of String, String), ByVal id As Integer) As String

        Dim text As String = Nothing

        If dict IsNot Nothing AndAlso dict.TryGetValue(CStr(id), text) Then
            Return text

        End If

        Return ""

    End Function

    ''' <summary>
    ''' The title of the program hosting the add-in, under which GetSetting/SaveSetting keep the
    ''' settings: the entry assembly's AssemblyTitle, else its name; "Elneto" when there is no
    ''' entry assembly (the add-in loaded by an unmanaged host).
    ''' </summary>
    Public Shared Function YSUtil_GetAppTitle() As String

        Dim entry As Assembly = Assembly.GetEntryAssembly()

        If entry Is Nothing Then
            Return m_defaultAppTitle

        End If

        Dim titleAttribute As AssemblyTitleAttribute = CType(Attribute.GetCustomAttribute(entry, GetType(AssemblyTitleAttribute)), AssemblyTitleAttribute)

        If titleAttribute IsNot Nothing AndAlso titleAttribute.Title <> "" Then
            Return titleAttribute.Title

        End If

        Return entry.GetName().Name

    End Function

    ''' <summary>
    ''' The add-in's per-user data folder, ApplicationData\AttachmentSavePro\, ending with
    ''' Path.DirectorySeparatorChar. The folder is made (with any missing parent) when missing.
    ''' </summary>
    ''' <param name="mustExist">
    ''' True (the default): the caller writes into the folder, so a failure to make it is raised.
    ''' False: the caller only offers the folder to a dialog as a suggestion (backup, restore, MRU
    ''' defaults), so a failure to make it is ignored and the path is returned all the same.
    ''' </param>
    Public Shared Function YSUtil_GetAppDataFolder(Optional ByVal mustExist As Boolean = True) As String

        Dim folder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), m_addInFolderName) & Path.DirectorySeparatorChar

        Try
            Directory.CreateDirectory(folder)

        Catch ex As Exception
            If mustExist Then Throw

        End Try

        Return folder

    End Function

    ''' <summary>
    ''' Lets the user choose a folder (a FolderBrowserDialog, opened on startFolder).
    ''' </summary>
    ''' <param name="hwnd">The window that owns the chooser; 0 or a window that is not one of ours means none.</param>
    ''' <param name="title">The description shown above the folder tree.</param>
    ''' <param name="cancelled">Set to True when the user cancels, False when a folder is chosen.</param>
    ''' <param name="startFolder">The folder selected when the chooser opens.</param>
    ''' <returns>The chosen folder's path; "" on cancel.</returns>
    Public Shared Function YSUtil_ChooseFolder_Display(ByVal hwnd As Integer, ByVal title As String, ByRef cancelled As Boolean, ByVal startFolder As String) As String

        Using chooser As New FolderBrowserDialog()
            chooser.Description = title
            chooser.ShowNewFolderButton = True
            chooser.SelectedPath = startFolder

            Dim owner As Control = Nothing

            If hwnd <> 0 Then
                owner = Control.FromHandle(New IntPtr(hwnd))

            End If

            Dim answer As DialogResult

            If owner IsNot Nothing Then
                answer = chooser.ShowDialog(owner)

            Else
                answer = chooser.ShowDialog()

            End If

            cancelled = (answer <> DialogResult.OK)

            If cancelled Then
                Return ""

            End If

            Return chooser.SelectedPath

        End Using

    End Function

    ''' <summary>Replaces each %NAME% in the text by the value of that environment variable.</summary>
    Public Shared Function YSUtil_ExpandEnvironmentStrings(ByVal s As String) As String

        Return Environment.ExpandEnvironmentVariables(s)

    End Function

    ''' <summary>
    ''' Makes every missing folder of the path. A path ending with "\" or "/" is a folder; otherwise
    ''' the last part is a file name and only the folders before it are made.
    ''' </summary>
    Public Shared Sub YSUtil_MakeFullPath(ByVal path As String)

        If String.IsNullOrEmpty(path) Then Exit Sub

        Dim folder As String = path.Substring(0, path.LastIndexOfAny({"\"c, "/"c}) + 1)

        If folder <> "" Then
            Directory.CreateDirectory(folder)

        End If

    End Sub

    ''' <summary>
    ''' Replaces each character that cannot stand in a Windows file name (\ / : * ? " &lt; &gt; | and
    ''' control characters) by replacement.
    ''' </summary>
    Public Shared Function YSUtil_NormalizePath(ByVal name As String, ByVal replacement As String) As String

        If name Is Nothing Then Return ""

        Dim result As New System.Text.StringBuilder()

        For Each c As Char In name

            If AscW(c) < 32 OrElse "\/:*?""<>|".IndexOf(c) >= 0 Then
                result.Append(replacement)

            Else
                result.Append(c)

            End If

        Next

        Return result.ToString()

    End Function

    ''' <summary>Releases a COM object (Marshal.ReleaseComObject); does nothing for any other object.</summary>
    Public Shared Sub YSUtil_DestroyComObject(ByVal o As Object)

        If o IsNot Nothing AndAlso Marshal.IsComObject(o) Then
            Marshal.ReleaseComObject(o)

        End If

    End Sub

    ''' <summary>The type name of an Outlook item, such as "MailItem" or "StorageItem".</summary>
    Public Shared Function OutlookTypeName(ByVal item As Object) As String

        Return TypeName(item)

    End Function

End Class
