' Stand-in for HookLibrary (KeyStroke): the keyboard-hook library's keystroke type. The add-in only
' declares a field of this type (UC1.vb) and never uses it, so the class is empty.
Namespace HookLibrary

    ''' <summary>A keystroke of the keyboard hook. Only named as the type of an unused field.</summary>
    Public Class KeyStroke
    End Class

End Namespace
