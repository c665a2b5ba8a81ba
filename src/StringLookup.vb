' Stand-in: the program hides its own strings behind these four functions. By the user's rule
' nothing is decoded here: each function hands its argument back unchanged (see README).
Friend Module StringLookup

    Public Function GetString(ByVal text As String) As String
        Return text
    End Function

    Public Function GetText(ByVal text As String) As String
        Return text
    End Function

    Public Function Decode(ByVal text As String) As String
        Return text
    End Function

    Public Function aat(ByVal text As String) As String
        Return text
    End Function

End Module
