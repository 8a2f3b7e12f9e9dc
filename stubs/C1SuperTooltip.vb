' Stand-in for ComponentOne C1.Win.C1SuperTooltip (C1SuperLabel): a plain Windows Forms Label that
' reads its text as the simple markup the add-in's designers use (line breaks written as <br>).
' Written from the callers in src/.
Imports System.Text.RegularExpressions

Namespace C1.Win.C1SuperTooltip

    ''' <summary>
    ''' A Label whose text is markup: as in HTML, line ends in the text are only white space and
    ''' &lt;br&gt; starts a new line. Other tags are not interpreted.
    ''' </summary>
    Public Class C1SuperLabel
        Inherits Label

        ''' <summary>The text shown; &lt;br&gt; is stored as a line break.</summary>
        Public Overrides Property Text As String
            Get
                Return MyBase.Text
            End Get
            Set(value As String)
                MyBase.Text = MarkupToText(value)
            End Set
        End Property

        Private Shared Function MarkupToText(markup As String) As String
            If markup Is Nothing Then Return Nothing
            Dim text As String = Regex.Replace(markup, "[ \t]*[\r\n]+[ \t]*", " ")
            Return Regex.Replace(text, " ?<br\s*/?> ?", Environment.NewLine, RegexOptions.IgnoreCase)
        End Function
    End Class

End Namespace
