' Placeholder: the search-site stand-in belongs to another developer, who replaces this file.
Public Module SearchStub
    ''' <summary>Returns the page for host + pathAndQuery and sets contentType, or Nothing when not handled.</summary>
    Public Function Handle(host As String, pathAndQuery As String, ByRef contentType As String) As Byte()
        Return Nothing
    End Function
End Module
