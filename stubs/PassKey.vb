''' <summary>
''' Stand-in for the maker's release key check, whose key scheme can't be had here. It refuses
''' every key, so the program runs only in its trial.
''' </summary>
Module PassKey

    Public Function Check_PassKey(ByVal strProductID1 As String, ByVal strProductID2 As String, ByVal intPassHoushiki As Integer, ByVal strPassKey As String) As Boolean
        Return False
    End Function

End Module
