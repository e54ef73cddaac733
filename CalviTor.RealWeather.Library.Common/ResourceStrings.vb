''' <summary>
''' The string table of the protection tool that hid these strings from the source. The table is not
''' part of the source, so Lookup gives back no text: it returns the id's own placeholder "#id".
''' </summary>
Public Module ResourceStrings

    Public Function Lookup(ByVal pId As Integer) As String
        Return "#" & pId.ToString()
    End Function

End Module
