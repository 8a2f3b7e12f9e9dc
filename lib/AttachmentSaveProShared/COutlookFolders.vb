Option Strict Off
Option Explicit On

''' <summary>
''' The folders a rule watches, in the order they were added: Count, Item (0-based) and Add.
''' </summary>
Public Class COutlookFolders
    Inherits List(Of COutlookFolder)
End Class
