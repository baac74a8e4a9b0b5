' Stand-in for mshtml, the COM library of the browser engine's document objects: only the types that
' the copy-selection code declares. No browser engine here hands out such a document.
Namespace mshtml

    Public Interface IHTMLDocument2
        ReadOnly Property selection As IHTMLSelectionObject
    End Interface

    Public Interface IHTMLSelectionObject
        Function createRange() As Object
    End Interface

    Public Interface IHTMLTxtRange
        Property text As String
    End Interface

End Namespace
