''' <summary>
''' Stand-in for the Windows profile API in kernel32 (GetPrivateProfileString and
''' WritePrivateProfileString), which Mono does not have. Same names and parameters; it reads and
''' rewrites a plain [section] / key=value ini file in Shift_JIS, as Japanese Windows does.
''' </summary>
Module Kernel32

    Private ReadOnly encIni As System.Text.Encoding = System.Text.Encoding.GetEncoding("shift_jis")

    ' The section name of a "[section]" line, else Nothing.
    Private Function Section_Of(ByVal strLine As String) As String
        strLine = strLine.Trim
        If strLine.StartsWith("[") AndAlso strLine.EndsWith("]") Then Return strLine.Substring(1, strLine.Length - 2).Trim
        Return Nothing
    End Function

    ' True when the line is "strKey=..." (names compare without case, as Windows does).
    Private Function Is_Key(ByVal strLine As String, ByVal strKey As String) As Boolean
        Return strLine.IndexOf("=") > 0 AndAlso String.Compare(strLine.Substring(0, strLine.IndexOf("=")).Trim, strKey, True) = 0
    End Function

    Public Function GetPrivateProfileString(ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As System.Text.StringBuilder, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
        Dim strValue As String = lpDefault
        Dim strSection As String = Nothing

        If IO.File.Exists(lpFileName) Then
            For Each strLine As String In IO.File.ReadAllLines(lpFileName, encIni)
                Dim strHead As String = Section_Of(strLine)
                If strHead IsNot Nothing Then
                    strSection = strHead
                ElseIf String.Compare(strSection, lpAppName, True) = 0 AndAlso Is_Key(strLine, lpKeyName) Then
                    strValue = strLine.Substring(strLine.IndexOf("=") + 1).Trim
                    Exit For
                End If
            Next
        End If

        ' nSize counts the terminating null, as in Win32.
        If strValue.Length > nSize - 1 Then strValue = strValue.Substring(0, nSize - 1)
        lpReturnedString.Length = 0
        lpReturnedString.Append(strValue)
        Return strValue.Length
    End Function

    Public Function WritePrivateProfileString(ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
        Dim lstLine As New List(Of String)
        Dim strSection As String = Nothing
        Dim intEnd As Integer = -1

        Try
            If IO.File.Exists(lpFileName) Then lstLine.AddRange(IO.File.ReadAllLines(lpFileName, encIni))
            For intI As Integer = 0 To lstLine.Count - 1
                Dim strHead As String = Section_Of(lstLine(intI))
                If strHead IsNot Nothing Then
                    strSection = strHead
                    If String.Compare(strSection, lpAppName, True) = 0 Then intEnd = intI + 1
                ElseIf String.Compare(strSection, lpAppName, True) = 0 Then
                    If Is_Key(lstLine(intI), lpKeyName) Then
                        lstLine(intI) = lpKeyName & "=" & lpString
                        IO.File.WriteAllLines(lpFileName, lstLine, encIni)
                        Return 1
                    End If
                    ' A new key goes after the section's last line that is not blank.
                    If lstLine(intI).Trim.Length > 0 Then intEnd = intI + 1
                End If
            Next
            If intEnd < 0 Then
                lstLine.Add("[" & lpAppName & "]")
                intEnd = lstLine.Count
            End If
            lstLine.Insert(intEnd, lpKeyName & "=" & lpString)
            IO.File.WriteAllLines(lpFileName, lstLine, encIni)
            Return 1
        Catch ex As Exception
            Return 0
        End Try
    End Function

End Module
