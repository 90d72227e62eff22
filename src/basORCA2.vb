Imports Npgsql

''' <summary>
''' The ORCA connection settings, kept in the [ORCA] section of the ini file, and the shared
''' database connection, command and reader that frmMain uses.
''' </summary>
Module basORCA2

    'ORCA接続設定
    Public strORCAIPAddress As String = ""
    ''' <summary>
    ''' All five settings hold text as typed; the port becomes a number only in
    ''' Create_Connection_Npgsql2.
    ''' </summary>
    Public strORCAPort As String = ""
    Public strORCADBName As String = ""
    Public strORCAUser As String = ""
    Public strORCAPassword As String = ""

    'ORCA DB
    Public strNpgsqlConnection As String
    ''' <summary>
    ''' One connection, command and reader are shared by the whole program. Execute_QueryNpgSQL
    ''' needs NpgsqlCmd created and NpgsqlConn open before its first call.
    ''' </summary>
    Public NpgsqlConn As NpgsqlConnection
    Public NpgsqlCmd As NpgsqlCommand
    Public NpgsqlConnOpen As Boolean
    ''' <summary>
    ''' Holds the last search's reader open for the caller to read; the next Execute_QueryNpgSQL
    ''' closes it.
    ''' </summary>
    Public NpgsqlDataRdr As NpgsqlDataReader

    '-------------------------------------------------------------------------------
    ' ORCA接続設定を取得
    '-------------------------------------------------------------------------------
    Public Function Get_Sys_ORCA2() As Integer
        ' Unlike the other four, the address has no default, so an ini without it leaves
        ' strORCAIPAddress empty.
        strORCAIPAddress = Get_IniString("ORCA", "IPAddress", "")
        strORCAPort = Get_IniString("ORCA", "Port", "5432")
        strORCADBName = Get_IniString("ORCA", "DBName", "orca")
        strORCAUser = Get_IniString("ORCA", "User", "orca")
        strORCAPassword = Get_IniString("ORCA", "Password", "")
        Return 0
    End Function

    '-------------------------------------------------------------------------------
    ' ORCA接続設定を書込
    '-------------------------------------------------------------------------------
    Public Function Put_Sys_ORCA2() As Integer
        Dim strIniFile As String = Get_IniFile()

        ' Each key is written on its own into the [ORCA] section, which the first write creates
        ' when it is absent. The results are ignored, so 0 comes back even when a write fails.
        WritePrivateProfileString("ORCA", "IPAddress", strORCAIPAddress, strIniFile)
        WritePrivateProfileString("ORCA", "Port", strORCAPort, strIniFile)
        WritePrivateProfileString("ORCA", "DBName", strORCADBName, strIniFile)
        WritePrivateProfileString("ORCA", "User", strORCAUser, strIniFile)
        WritePrivateProfileString("ORCA", "Password", strORCAPassword, strIniFile)
        Return 0
    End Function

    '-------------------------------------------------------------------------------
    ' ORCA DBの接続文字列
    '-------------------------------------------------------------------------------
    Public Function Create_Connection_Npgsql2() As String
        Dim csbORCA As New NpgsqlConnectionStringBuilder

        csbORCA.Host = strORCAIPAddress
        ' CInt throws on an empty or non-numeric port, so this function raises an exception rather
        ' than returning a string.
        csbORCA.Port = CInt(strORCAPort)
        csbORCA.Database = strORCADBName
        csbORCA.Username = strORCAUser
        csbORCA.Password = strORCAPassword
        Return csbORCA.ConnectionString
    End Function

    '-------------------------------------------------------------------------------
    ' SQLを実行  intKbn 1:検索(結果は NpgsqlDataRdr)  それ以外:更新    0:成功  -1:失敗
    '-------------------------------------------------------------------------------
    Public Function Execute_QueryNpgSQL(ByVal strSQL As String, ByVal intKbn As Integer) As Integer
        Try
            ' 1つの接続で開けるリーダーは1つなので、前の検索結果が開いていれば閉じる
            If NpgsqlDataRdr IsNot Nothing AndAlso NpgsqlDataRdr.IsClosed = False Then NpgsqlDataRdr.Close()
            ' Cleared before running, so after a failed search NpgsqlDataRdr is Nothing rather
            ' than the old reader.
            NpgsqlDataRdr = Nothing

            NpgsqlCmd.Connection = NpgsqlConn
            NpgsqlCmd.CommandText = strSQL
            ' Only 1 reads rows; any other value runs the SQL for its effect and discards the row
            ' count.
            If intKbn = 1 Then
                NpgsqlDataRdr = NpgsqlCmd.ExecuteReader()
            Else
                NpgsqlCmd.ExecuteNonQuery()
            End If
            Return 0

        Catch ex As Exception
            ' The error reaches the user here, so callers only test for -1.
            MessageBox.Show(ex.Message, "エラー発生", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return -1
        End Try
    End Function

End Module
