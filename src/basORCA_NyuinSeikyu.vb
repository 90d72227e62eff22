''' <summary>
''' Loads ten display names for self-pay items (自費1 to 自費10) from the Option section of an ini file
''' and saves them back. The ini file sits in the running app's folder and is named after its
''' executable. Get_Sys fills the shared strJihiName array at indexes 1 to 10, and Put_Sys writes
''' that array back, so Get_Sys should run first.
''' </summary>
Module basORCA_NyuinSeikyu

    '自費1-10
    Public strJihiName(10) As String


    '-------------------------------------------------------------------------------
    ' システム環境情報を取得
    '-------------------------------------------------------------------------------
    Public Function Get_Sys() As Integer
        Dim strIniFile As String
        Dim lngi As Integer
        Dim intRtn As Integer
        Dim intRet As Integer
        Dim strKey As String
        Dim strDef As String
        Dim sbBuffer As New System.Text.StringBuilder

        strKey = ""
        strDef = ""

        sbBuffer.Capacity = 256

        ' 実行中のアプリ パスを取得
        strIniFile = Get_AppPath2()
        ' Adds a trailing backslash so the file name joins cleanly, e.g. "C:\App" becomes
        ' "C:\App\".
        If strIniFile.EndsWith("\") = False Then strIniFile += "\"

        ' 実行中のアプリ 名称を取得
        strIniFile += Get_AppExeName2() + ".ini"

        ' Only indexes 1 to 10 are filled; index 0 of strJihiName is never set.
        For lngi = 1 To 10
            ' 自費1 - 10
            strKey = "Jihi" & lngi.ToString
            strDef = "自費" & lngi.ToString
            ' A missing key yields the default, e.g. lngi = 3 reads key Jihi3 and falls back to
            ' 自費3; text is limited to the 256-character buffer.
            intRtn = GetPrivateProfileString("Option", _
                                             strKey, _
                                             strDef, _
                                             sbBuffer, _
                                             sbBuffer.Capacity, _
                                             strIniFile)
            ' The buffer is reused each pass, so its text is copied out now.
            strJihiName(lngi) = sbBuffer.ToString

        Next

        Return intRet

    End Function

    '-------------------------------------------------------------------------------
    ' システム環境情報を書込
    '-------------------------------------------------------------------------------
    Public Function Put_Sys() As Integer
        Dim intRtn As Integer
        Dim intRet As Integer
        Dim strIniFile As String
        Dim lngi As Integer
        Dim strKey As String
        Dim strDef As String

        strKey = ""
        strDef = ""

        ' 実行中のアプリ パスを取得
        strIniFile = Get_AppPath2()
        If strIniFile.EndsWith("\") = False Then strIniFile += "\"

        ' 実行中のアプリ 名称を取得
        strIniFile += Get_AppExeName2() + ".ini"

        For lngi = 1 To 10
            ' 自費1 - 10
            strKey = "Jihi" & lngi.ToString
            strDef = "自費" & lngi.ToString
            ' Uses the same section and keys that Get_Sys reads, so saved names load back
            ' unchanged.
            intRtn = WritePrivateProfileString("Option", _
                                               strKey, _
                                               strJihiName(lngi), _
                                               strIniFile)

        Next

        Return intRet

    End Function

End Module
