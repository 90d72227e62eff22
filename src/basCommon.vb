''' <summary>
''' The program's start and the helpers that its forms share: the program's folder and name, the
''' ini file beside it, ORCA date conversions, the save dialog, CSV output and the update check.
''' </summary>
Module basCommon

    '解除キー(試用期間)
    Public intFreeDay As Integer
    ''' <summary>
    ''' With strProductID2 and intPassHoushiki, passed unchanged to Check_PassKey each time
    ''' frmKaniPass checks a release key.
    ''' </summary>
    Public strProductID1 As String
    Public strProductID2 As String
    Public intPassHoushiki As Integer
    Public strMemberHP As String
    ' frmKaniPassの結果  -1:終了  0:試用中  1:登録済み
    Public intUserComplet As Integer

    'バージョンアップ確認ページ
    Public strUpdateURL As String

    ''' <summary>
    ''' Visual styles must be on before the first form is made. Application.Run then blocks until
    ''' frmMain closes, which ends the program.
    ''' </summary>
    Public Sub Main()
        Application.EnableVisualStyles()
        Application.Run(New frmMain)
    End Sub

    '-------------------------------------------------------------------------------
    ' 実行中のアプリ パスを取得
    '-------------------------------------------------------------------------------
    Public Function Get_AppPath() As String
        ' The folder has no trailing backslash, so callers add one, as Get_IniFile does.
        Return My.Application.Info.DirectoryPath
    End Function

    Public Function Get_AppPath2() As String
        Return Get_AppPath()
    End Function

    '-------------------------------------------------------------------------------
    ' 実行中のアプリ 名称(拡張子なし)を取得
    '-------------------------------------------------------------------------------
    Public Function Get_AppExeName2() As String
        Return My.Application.Info.AssemblyName
    End Function

    ' 設定ファイル(アプリ名.ini)
    Public Function Get_IniFile() As String
        ' Built fresh on each call from the folder and the extensionless assembly name, giving
        ' folder\name.ini.
        Return Get_AppPath2() & "\" & Get_AppExeName2() & ".ini"
    End Function

    ' 設定ファイルから1項目を読む
    Public Function Get_IniString(ByVal strSection As String, ByVal strKey As String, ByVal strDef As String) As String
        ' Room for 256 characters. The size passed below counts the terminating null, so a longer
        ' value comes back cut to 255 characters.
        Dim sbBuffer As New System.Text.StringBuilder(256)

        ' A missing file, section or key gives strDef. The count returned is not needed, since the
        ' buffer's text is used directly.
        GetPrivateProfileString(strSection, strKey, strDef, sbBuffer, sbBuffer.Capacity, Get_IniFile())
        Return sbBuffer.ToString
    End Function

    '-------------------------------------------------------------------------------
    ' ORCAの日付(YYYYMMDD)を YYYY/MM/DD にする
    '-------------------------------------------------------------------------------
    Public Function Convert_ORCADate(ByVal strDate As String) As String
        ' Any length but 8, including empty, passes through unchanged. The content is not checked,
        ' so any 8-character value is split 4/2/2.
        If strDate.Length <> 8 Then Return strDate
        Return strDate.Substring(0, 4) & "/" & strDate.Substring(4, 2) & "/" & strDate.Substring(6, 2)
    End Function

    '-------------------------------------------------------------------------------
    ' ORCAの日付(YYYYMMDD)を和暦(例 S40.03.12)にする
    '-------------------------------------------------------------------------------
    Public Function Convert_ORCADate_Wareki2(ByVal strDate As String) As String
        Dim strGengo() As String = {"R", "H", "S", "T", "M"}
        ' Both arrays pair by index, newest era first, each start written as YYYYMMDD.
        Dim strStart() As String = {"20190501", "19890108", "19261225", "19120730", "18680908"}

        If strDate.Length <> 8 Then Return strDate
        For intI As Integer = 0 To strStart.Length - 1
            ' CompareOrdinal on two 8-digit strings orders them like the dates they hold, so the
            ' first start not later than strDate picks the era. A value before the oldest start
            ' leaves the loop and comes back unchanged.
            If String.CompareOrdinal(strDate, strStart(intI)) >= 0 Then
                ' The era year is the calendar year minus the start's year plus one, in two
                ' digits: 1965 - 1926 + 1 = 40 gives S40.03.12. Only years count, so a value one
                ' day before a start falls to the older era.
                Return strGengo(intI) & (CInt(strDate.Substring(0, 4)) - CInt(strStart(intI).Substring(0, 4)) + 1).ToString("00") & _
                    "." & strDate.Substring(4, 2) & "." & strDate.Substring(6, 2)
            End If
        Next
        Return strDate
    End Function

    '-------------------------------------------------------------------------------
    ' 保存ファイル名の指定  キャンセル時は ""
    '-------------------------------------------------------------------------------
    Public Function Save_FileName(ByVal strFileName As String, ByVal strInitDir As String, ByVal strFilter As String, ByVal strTitle As String) As String
        Using dlgSave As New SaveFileDialog
            dlgSave.FileName = strFileName
            dlgSave.InitialDirectory = strInitDir
            dlgSave.Filter = strFilter
            dlgSave.Title = strTitle
            ' 上書きの確認は呼び出し元で行う
            dlgSave.OverwritePrompt = False
            ' Any result but OK, such as Cancel or closing the dialog, falls through to the empty
            ' string; Using disposes the dialog on both returns.
            If dlgSave.ShowDialog() = DialogResult.OK Then Return dlgSave.FileName
        End Using
        Return ""
    End Function

    '-------------------------------------------------------------------------------
    ' グリッドを表示どおりの書式でCSVファイル(Shift_JIS)に出力  0:成功  -1:失敗
    '-------------------------------------------------------------------------------
    Public Function DGV2CSV(ByVal dgvData As DataGridView, ByVal strFileName As String) As Integer
        ' One list serves the header and then each row, and it is cleared before each row's cells
        ' go in.
        Dim lstField As New List(Of String)

        Try
            ' False overwrites an existing file.
            Using swCSV As New IO.StreamWriter(strFileName, False, System.Text.Encoding.GetEncoding("shift_jis"))
                swCSV.NewLine = vbCrLf
                ' The header takes every column in order, hidden ones included, and each row below
                ' writes all its cells, so the fields line up.
                For Each objColumn As DataGridViewColumn In dgvData.Columns
                    lstField.Add(CSV_Field(objColumn.HeaderText))
                Next
                swCSV.WriteLine(String.Join(",", lstField))
                For Each objRow As DataGridViewRow In dgvData.Rows
                    lstField.Clear()
                    For Each objCell As DataGridViewCell In objRow.Cells
                        ' FormattedValue gives the text the cell would show under its current
                        ' style. A number shown with a separator, such as 1,080, is therefore
                        ' quoted for its comma. A null value becomes an empty field.
                        lstField.Add(CSV_Field(Convert.ToString(objCell.FormattedValue)))
                    Next
                    swCSV.WriteLine(String.Join(",", lstField))
                Next
            End Using
            Return 0
        Catch ex As Exception
            ' Any exception, such as a locked file or a missing folder, gives -1, and the file may
            ' be left partly written.
            Return -1
        End Try
    End Function

    ' カンマ・引用符・改行を含む項目は引用符で囲む
    Private Function CSV_Field(ByVal strField As String) As String
        If strField.IndexOfAny(New Char() {","c, """"c, ControlChars.Cr, ControlChars.Lf}) < 0 Then Return strField
        ' Quotes are doubled and the whole field is wrapped, so a,"b becomes "a,""b".
        Return """" & strField.Replace("""", """""") & """"
    End Function

    '-------------------------------------------------------------------------------
    ' バージョンアップ確認  strUpdateURL のページにある最新のバージョンと比べる  0:確認済  -1:失敗
    '-------------------------------------------------------------------------------
    Public Function Auto_Update() As Integer
        Dim verNew As Version = Nothing

        Try
            Using wcUpdate As New System.Net.WebClient
                wcUpdate.Encoding = System.Text.Encoding.UTF8
                ' Every number of three or four dot-separated parts is a candidate. A page listing
                ' 1.1.0 and 1.0.0 yields 1.1.0, and dates written with slashes don't match.
                For Each objMatch As System.Text.RegularExpressions.Match In _
                    System.Text.RegularExpressions.Regex.Matches(wcUpdate.DownloadString(strUpdateURL), "\d+\.\d+\.\d+(\.\d+)?")
                    ' A part too large for Int32 makes Version throw, which ends in the Catch like
                    ' a failed download.
                    Dim verPage As New Version(objMatch.Value)
                    If verNew Is Nothing OrElse verPage > verNew Then verNew = verPage
                Next
            End Using
            If verNew Is Nothing Then Throw New Exception("バージョンが記載されていません。")
        Catch ex As Exception
            MessageBox.Show("バージョン情報を取得できませんでした。" & vbCrLf & ex.Message, "バージョンアップ確認", _
                            MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return -1
        End Try

        If verNew > My.Application.Info.Version Then
            If MessageBox.Show("新しいバージョン " & verNew.ToString & " があります。" & vbCrLf & "ダウンロードページを開きますか？", _
                               "バージョンアップ確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                System.Diagnostics.Process.Start(strUpdateURL)
            End If
        Else
            MessageBox.Show("お使いのバージョン " & My.Application.Info.Version.ToString & " は最新です。", "バージョンアップ確認", _
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        ' Returns 0 whether or not the user chose to open the page.
        Return 0
    End Function

End Module
