' Stand-in for Word's application object, the host program that is not here. It holds one
' document; text typed at the selection goes in at the document's end, and the document's
' content reads it back.
Public Class Application
    Public ReadOnly Property ActiveDocument As New Document

    Public ReadOnly Property Selection As Selection
        Get
            Return New Selection(ActiveDocument)
        End Get
    End Property
End Class

Public Class Document
    Public ReadOnly Property Content As New Range
End Class

Public Class Range
    Public Property Text As String = ""
End Class

Public Class Selection
    Private ReadOnly Document As Document

    Friend Sub New(Document As Document)
        Me.Document = Document
    End Sub

    Public Sub TypeText(Text As String)
        Document.Content.Text &= Text
    End Sub
End Class
