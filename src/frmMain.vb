' Lists billing records (tbl_syunou_main rows with nyugaikbn '1') from a PostgreSQL database for a
' range of billing end dates, shows them in the dgvData grid and saves the grid as a CSV file. On
' load the form shows the frmKaniPass dialog, reads settings, opens the shared NpgsqlConn and
' builds the grid's 39 columns with Set_Grid. A search builds one SQL string and passes it to
' Set_Data, which empties the grid and fills one row per record read from the shared NpgsqlDataRdr
' into fixed cell positions 0 to 38. Set_Grid must therefore run before any search. The column
' layout in Set_Grid, the cell positions in Set_Data and the numeric column range 10 to 38 used in
' Set_Grid and cmdOut_Click must stay in step.
Imports Npgsql

Public Class frmMain

    ''' <summary>
    ''' Closes the form, the same action as mnuFileEnd_Click.
    ''' </summary>
    Private Sub cmdEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEnd.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Writes the rows currently in the grid to a CSV file chosen by the user, after the checks
    ''' below pass.
    ''' </summary>
    Private Sub cmdOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOut.Click
        Dim intRtn As Integer
        Dim intI As Integer
        Dim strWKFileName As String = ""
        Dim strSaveFileName As String

        ' An empty grid means either no search has run yet or the last search found nothing; in
        ' both cases there is nothing to write, so the user is asked to search first.
        If dgvData.Rows.Count = 0 Then
            MessageBox.Show("検索を実行後に行って下さい。", _
                            "データなし", _
                            MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        'ファイル保存ダイアログボックスを表示する
        strSaveFileName = Save_FileName("入院請求-" & DateTime.Now.ToString("yyyyMMdd-HHmmss") & ".csv", Get_AppPath2(), "CSVファイル(*.csv)|*.csv|すべてのファイル(*.*)|*.*", "保存するファイル名の指定")
        ' An empty name from Save_FileName is treated as no file chosen. The suggested default
        ' name carries the current time as yyyyMMdd-HHmmss, so repeated exports get distinct names
        ' unless two fall within the same second.
        If strSaveFileName.Length = 0 Then
            MessageBox.Show("保存するファイル名を指定して下さい。", _
                            "保存ファイル指定なし", _
                            MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' An existing file is overwritten only after an explicit Yes; answering No leaves without
        ' writing anything.
        If System.IO.File.Exists(strSaveFileName) = True Then
            If MessageBox.Show("同じ名前のファイルが存在します。上書きしますか？", _
                               "上書き確認", _
                               MessageBoxButtons.YesNo, _
                               MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
        End If

        Cursor.Current = Cursors.WaitCursor
        ' Columns 10 to 38 are the point and money columns, which Set_Grid formats as "#,##0".
        ' While DGV2CSV runs they use "###0", so a value such as 12345 is formatted as 12345
        ' instead of 12,345, with no comma inside the field.
        For intI = 10 To 38
            dgvData.Columns.Item(intI).DefaultCellStyle.Format = "###0"
        Next
        ' DGV2CSV returns 0 on success; any other value is reported as a failure below.
        intRtn = DGV2CSV(dgvData, strSaveFileName)
        ' Restores the same "#,##0" format that Set_Grid applies, so the on-screen grid looks as
        ' it did before the export whatever DGV2CSV returned.
        For intI = 10 To 38
            dgvData.Columns.Item(intI).DefaultCellStyle.Format = "#,##0"
        Next
        If intRtn = 0 Then
            MessageBox.Show(strSaveFileName & "で出力しました。", _
                            "CSVファイル出力", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Information)
        Else
            MessageBox.Show("CSVファイルに失敗しました。", _
                            "エラー発生", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Warning)
        End If

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Builds the search SQL from the two date controls and the cmbData choice, then loads the grid
    ''' through Set_Data.
    ''' </summary>
    Private Sub cmdSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSearch.Click
        Dim intRtn As Integer
        Dim strSDay1 As String
        Dim strSDay2 As String
        Dim strSQL1 As String
        Dim strSQL2 As String
        Dim strSQL3 As String
        Dim strSQL4 As String

        ' Both date texts have their '/' separators removed, so text in the form yyyy/MM/dd
        ' becomes yyyyMMdd before it is compared with skyedymd.
        Try
            ' 検索結果ボックスタイトル
            GroupBox2.Text = "検索結果"

            '日付置き換え
            strSDay1 = txtSDay1.Text.Replace("/", "").Replace("'", "''")
            ' Each single quote is doubled so it stays inside the quoted SQL literal into which
            ' the value is pasted in strSQL3.
            strSDay2 = txtSDay2.Text.Replace("/", "").Replace("'", "''")

            ' tbl_syunou_main.* supplies createkbn, skystymd, skyedymd and the point and money
            ' columns read by name in Set_Data. PostgreSQL folds the unquoted alias HokenName to
            ' lower case, which is why Set_Data reads "hokenname". A null name part, such as a
            ' missing public-expense name, counts as empty so that the other part still shows.
            strSQL1 = "SELECT DISTINCT tbl_ptnum.ptnum, " & _
                "tbl_ptinf.kananame, " & _
                "tbl_ptinf.name, " & _
                "tbl_ptinf.sex, " & _
                "tbl_ptinf.birthday, " & _
                "tbl_pthkninf.hknjanum, " & _
                "tbl_syunou_main.*,  " & _
                "tbl_syunou_nyuin.rmsagaku, " & _
                "tbl_syunou_nyuin.rmsagaku_tax_sai," & _
                "tbl_syunou_nyuin.syuskj_ryoyohi, " & _
                "tbl_syunou_nyuin.syuskj_ftn," & _
                "tbl_syunou_nyuin.ryoyohi_life," & _
                "COALESCE(tbl_hkncombi.syu_tanseidoname, '') || COALESCE(tbl_hkncombi.koh1_tanseidoname, '') AS HokenName"
            ' The LEFT JOIN keeps a tbl_syunou_main row even when it has no matching
            ' tbl_syunou_nyuin row, and the columns taken from that table then come back as null.
            ' The INNER JOINs drop any billing row without a matching patient, insurance
            ' combination or patient insurance record. hkncombinum is cast on the tbl_syunou_main
            ' side so that both sides of the comparison are integers. DISTINCT in strSQL1 removes
            ' identical rows the joins may repeat.
            strSQL2 = " FROM (((tbl_syunou_main LEFT JOIN tbl_syunou_nyuin ON " & _
                "(tbl_syunou_main.hospnum = tbl_syunou_nyuin.hospnum) AND (tbl_syunou_main.denpnum = tbl_syunou_nyuin.denpnum) AND " & _
                "(tbl_syunou_main.ptid = tbl_syunou_nyuin.ptid) AND " & _
                "(tbl_syunou_main.nyugaikbn = tbl_syunou_nyuin.nyugaikbn)) INNER JOIN " & _
                "(tbl_ptnum INNER JOIN tbl_ptinf ON " & _
                "(tbl_ptnum.hospnum = tbl_ptinf.hospnum) AND " & _
                "(tbl_ptnum.ptid = tbl_ptinf.ptid)) ON " & _
                "(tbl_syunou_main.hospnum = tbl_ptinf.hospnum) AND " & _
                "(tbl_syunou_main.ptid = tbl_ptinf.ptid)) INNER JOIN " & _
                "tbl_hkncombi ON " & _
                "(tbl_syunou_main.hospnum = tbl_hkncombi.hospnum) AND " & _
                "(tbl_syunou_main.ptid = tbl_hkncombi.ptid) AND " & _
                "(cast(tbl_syunou_main.hkncombinum as integer) = tbl_hkncombi.hkncombinum)) INNER JOIN " & _
                "tbl_pthkninf ON " & _
                "(tbl_hkncombi.hknid = tbl_pthkninf.hknid) AND " & _
                "(tbl_hkncombi.ptid = tbl_pthkninf.ptid)"
            ' Both ends of the skyedymd range are inclusive and are compared as text. This orders
            ' correctly because both sides are fixed-width digit strings in yyyyMMdd order, so
            ' 20240131 sorts before 20240201.
            strSQL3 = " WHERE tbl_syunou_main.nyugaikbn='1' AND tbl_syunou_main.denpjtikbn<>'3' " & _
                "AND tbl_syunou_main.skyedymd>='" & strSDay1 & "' " & _
                "AND tbl_syunou_main.skyedymd<='" & strSDay2 & "'"
            ' "入院請求のみ" keeps createkbn '2' and "退院請求のみ" keeps createkbn '1'. Any other non-empty
            ' text adds no createkbn filter at all, while empty text keeps both '1' and '2'.
            ' Set_Data shows '1' as 退院請求 and every other value as 入院請求.
            If cmbData.Text.Length > 0 Then
                If cmbData.Text = "入院請求のみ" Then
                    strSQL3 = strSQL3 & " AND tbl_syunou_main.createkbn='2'"
                ElseIf cmbData.Text = "退院請求のみ" Then
                    strSQL3 = strSQL3 & " AND tbl_syunou_main.createkbn='1'"
                End If
            Else
                strSQL3 = strSQL3 & " AND (tbl_syunou_main.createkbn='1' or tbl_syunou_main.createkbn='2') "
            End If
            ' kananame needs no table prefix because tbl_ptinf is the only joined table whose
            ' kananame is selected.
            strSQL4 = " ORDER BY kananame"
            ' 読込中に検索し直さないよう、終わるまで検索ボタンを止める
            cmdSearch.Enabled = False
            intRtn = Set_Data(strSQL1 & strSQL2 & strSQL3 & strSQL4)
            cmdSearch.Enabled = True

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Startup runs in this order: the pass dialog, settings, a connection-settings prompt when no
    ''' address is set, opening the connection, the date defaults, then the grid columns. All of it
    ''' sits in one Try, so a failure at any step skips every step after it, including Set_Grid.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim intRtn As Integer

        ' The values assigned at the top of this Try are set before frmKaniPass is shown, so the
        ' dialog can read them through the shared variables.
        Try
            '解除キーのID設定
            intFreeDay = 30
            strProductID1 = "B7B"
            strProductID2 = "UW"
            intPassHoushiki = 1
            strMemberHP = "http://www.vendor.example/pass/member_orca_nyuinseikyu.htm"

            '試用期間を調べる
            Dim frmNew As New frmKaniPass
            '表示
            frmNew.ShowInTaskbar = False
            ' The dialog is modal, so control returns here only after it closes. The result comes
            ' back through the shared intUserComplet and not through the dialog's return value.
            frmNew.ShowDialog(Me)
            frmNew.Dispose()

            ' -1 stops the program at once with End, so no further load steps or form events run.
            ' 0 only adds a suffix to the window title. Any other value continues with the title
            ' unchanged.
            If intUserComplet = -1 Then
                End
            ElseIf intUserComplet = 0 Then
                Me.Text = Me.Text & " - 試用中"
            End If

            'SYS_XXXテーブルから共通設定を読み込む
            intRtn = Get_Sys()
            ' The return values of both settings reads are ignored. Both run before the address
            ' check below and before Set_Grid uses strJihiName for the self-pay column headers.
            intRtn = Get_Sys_ORCA2()

            'マニュアルチェック
            mnuHelpManual.Enabled = IO.File.Exists(Get_AppPath() & "\manual.pdf")

            'ポートが未設定の場合の対応
            If strORCAIPAddress.Length = 0 Then
                ' With no address stored, the settings form is shown modally before the connection
                ' string is built, so values entered there are available when
                ' Create_Connection_Npgsql2 runs. Loading continues in either case.
                MessageBox.Show("ORCAの接続設定を行って下さい。", _
                                "初回起動", _
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' This uses the form's default instance, unlike mnuToolORCA_Click, which creates
                ' and disposes a new instance.
                frmORCASetting2_2.ShowDialog(Me)
            End If

            'ORCA DB
            strNpgsqlConnection = Create_Connection_Npgsql2()
            'ORCA DBに接続
            NpgsqlConn =
                New NpgsqlConnection(strNpgsqlConnection)
            'Command生成
            NpgsqlCmd = New NpgsqlCommand
            'ORCA DB接続オープン
            NpgsqlConn.Open()

            '計上日の設定
            txtSDay1.Value = Date.Today
            ' Both ends default to today, so a first search with no change covers billing records
            ' whose skyedymd is today.
            txtSDay2.Value = Date.Today

            'グリッド設定
            intRtn = Set_Grid()

        Catch ex As Exception
            ' A message containing 接続の確立に失敗 gets a fixed connection warning and clears the shared
            ' NpgsqlConnOpen flag. Every other error shows its own message text.
            If ex.Message.IndexOf("接続の確立に失敗") > 0 Then
                MessageBox.Show("ORCAに接続できません。", "ORCA接続エラー", _
                            MessageBoxButtons.OK, MessageBoxIcon.Warning)
                NpgsqlConnOpen = False
            Else
                MessageBox.Show(ex.Message, "エラー", _
                            MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Same action as cmdEnd_Click.
    ''' </summary>
    Private Sub mnuFileEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileEnd.Click
        Me.Close()
    End Sub

    Private Sub mnuHelpAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpAbout.Click
        'バージョン情報
        Dim frmNew As New frmAbout2
        '表示
        frmNew.ShowInTaskbar = False
        ' Modal display; the instance is disposed as soon as the dialog closes.
        frmNew.ShowDialog(Me)
        frmNew.Dispose()
    End Sub

    ''' <summary>
    ''' Passing a file path to Process.Start opens it with whatever program Windows associates with
    ''' .pdf files.
    ''' </summary>
    Private Sub mnuHelpManual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpManual.Click
        ' Pdfファイルを表示
        System.Diagnostics.Process.Start(Get_AppPath2() & "\manual.pdf")
    End Sub

    ''' <summary>
    ''' The shared strUpdateURL is set just before Auto_Update is called, so the update check uses
    ''' this address. The return value is not used.
    ''' </summary>
    Private Sub mnuHelpUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpUpdate.Click
        Dim intRtn As Integer = 0

        'バージョンアップ確認
        strUpdateURL = "http://www.vendor.example/update/ORCA_NyuinSeikyu.html"
        intRtn = Auto_Update()
    End Sub

    Private Sub mnuToolOption_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolOption.Click
        'オプションの表示
        Dim frmNew As New frmOption

        '表示
        frmNew.ShowInTaskbar = False
        ' A new instance is created and disposed for each display, so the options form starts
        ' afresh every time.
        frmNew.ShowDialog(Me)
        frmNew.Dispose()
    End Sub

    Private Sub mnuToolORCA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolORCA.Click
        'ORCA設定の表示
        Dim frmNew As New frmORCASetting2_2
        '表示
        frmNew.ShowInTaskbar = False
        ' Separate from the default instance that frmMain_Load shows when no address is set; this
        ' one is disposed after closing.
        frmNew.ShowDialog(Me)
        frmNew.Dispose()
    End Sub

    ''' <summary>
    ''' Empties the grid, runs strWWSQL through Execute_QueryNpgSQL and adds one grid row per record
    ''' read from the shared NpgsqlDataRdr. Fields are read by column name and placed at fixed cell
    ''' indexes that must match the column order from Set_Grid. The return value is 0 on success or
    ''' when no rows are found, and -1 after an exception, which is also shown in a message box.
    ''' </summary>
    Private Function Set_Data(ByVal strWWSQL As String) As Integer
        ' 機能      : グリッドにデータをセットする
        'x　戻り値　: 0      ： 設定成功
        '            0以外   ： 設定不成功

        Dim intRtn As Integer = 0
        ' Counts removals in the clearing loop below. The For bound is taken once from Rows.Count
        ' at loop start, so with 3 rows RemoveAt(0) runs three times and the grid ends empty.
        Dim intDGVCNT As Integer
        Dim intMaxRecord As Integer = 0
        Dim intI As Integer = 0
        Dim strBuf As String
        Dim strSKBN As String
        Dim strDataBuf As String = ""

        Try
            ' マウスカーソルをビジー状態にする
            Cursor.Current = Cursors.WaitCursor

            With dgvData
                .Visible = False 'クリア時のちらつき防止
                If .Rows.Count > 0 Then   'クリア
                    For intDGVCNT = 1 To .Rows.Count
                        .Rows.RemoveAt(0)
                    Next
                End If
                .Visible = True
            End With

            ' データリスト表作成用SQL文の発行
            intRtn = Execute_QueryNpgSQL(strWWSQL, 1)

            ' 該当データあり
            If NpgsqlDataRdr IsNot Nothing AndAlso NpgsqlDataRdr.HasRows = True Then
                ' intMaxRecord starts at -1 and is raised before each Rows.Add, so it always holds
                ' the index of the row just added: 0 for the first record, 1 for the second. This
                ' holds only because the grid was just emptied and sorting is disabled in
                ' Set_Grid. Cells 10 to 38 receive the raw database values, not strings, so the
                ' column's "#,##0" format applies to them. Each self-pay cell is the sum of the
                ' amount and its matching tax column.
                intMaxRecord = -1
                intI = 0
                With dgvData
                    .Visible = False 'クリア時のちらつき防止
                    ' Each Read moves to the next record and returns False after the last one,
                    ' which ends the loop.
                    Do While NpgsqlDataRdr.Read
                        intMaxRecord = intMaxRecord + 1

                        ' データを取得する
                        .Rows.Add()

                        ' 患者番号
                        .Rows(intMaxRecord).Cells(0).Value = NpgsqlDataRdr.Item("ptnum").ToString.Trim
                        ' 患者名
                        .Rows(intMaxRecord).Cells(1).Value = NpgsqlDataRdr.Item("name").ToString.Trim
                        ' 患者名フリガナ
                        .Rows(intMaxRecord).Cells(2).Value = NpgsqlDataRdr.Item("kananame").ToString.Trim
                        ' 性別
                        strBuf = "男"
                        ' Only "2" maps to 女; any other value, including an empty or null sex,
                        ' shows as 男.
                        If NpgsqlDataRdr.Item("sex").ToString = "2" Then
                            strBuf = "女"
                        End If
                        .Rows(intMaxRecord).Cells(3).Value = strBuf
                        ' 生年月日
                        strBuf = Convert_ORCADate_Wareki2(NpgsqlDataRdr.Item("birthday").ToString)
                        ' The birthday is converted with Convert_ORCADate_Wareki2, while the
                        ' billing dates below use Convert_ORCADate, so the two kinds of date can
                        ' appear in different formats.
                        .Rows(intMaxRecord).Cells(4).Value = strBuf
                        ' 区分
                        strSKBN = "入院請求"
                        ' Only createkbn "1" becomes 退院請求; every other value, including "2",
                        ' becomes 入院請求.
                        If NpgsqlDataRdr.Item("createkbn").ToString.Trim = "1" Then
                            strSKBN = "退院請求"
                        End If
                        .Rows(intMaxRecord).Cells(5).Value = strSKBN
                        ' 保険者No
                        .Rows(intMaxRecord).Cells(6).Value = NpgsqlDataRdr.Item("hknjanum").ToString.Trim
                        ' 保険種別
                        .Rows(intMaxRecord).Cells(7).Value = NpgsqlDataRdr.Item("hokenname").ToString.Trim
                        ' 請求自
                        .Rows(intMaxRecord).Cells(8).Value = Convert_ORCADate(NpgsqlDataRdr.Item("skystymd").ToString.Trim)
                        ' 請求至
                        .Rows(intMaxRecord).Cells(9).Value = Convert_ORCADate(NpgsqlDataRdr.Item("skyedymd").ToString.Trim)
                        ' 保険点数
                        .Rows(intMaxRecord).Cells(10).Value = NpgsqlDataRdr.Item("total_hknten")
                        ' 保険負担金
                        .Rows(intMaxRecord).Cells(11).Value = NpgsqlDataRdr.Item("hkntekmoney")
                        ' 食事療養費
                        .Rows(intMaxRecord).Cells(12).Value = NpgsqlDataRdr.Item("syuskj_ryoyohi")
                        ' 生活療養
                        .Rows(intMaxRecord).Cells(13).Value = NpgsqlDataRdr.Item("skymoney_life_kei")
                        ' 食事生活負担
                        .Rows(intMaxRecord).Cells(14).Value = NpgsqlDataRdr.Item("syuskj_ftn")
                        ' 自費合計
                        .Rows(intMaxRecord).Cells(15).Value = NpgsqlDataRdr.Item("jihi_total") + NpgsqlDataRdr.Item("jihi_total_tax")
                        ' 室料差額
                        .Rows(intMaxRecord).Cells(16).Value = NpgsqlDataRdr.Item("rmsagaku")
                        ' 消費税
                        .Rows(intMaxRecord).Cells(17).Value = NpgsqlDataRdr.Item("skymoney_tax_sai")
                        ' 請求金額
                        .Rows(intMaxRecord).Cells(18).Value = NpgsqlDataRdr.Item("skymoney")
                        ' 初再診料
                        .Rows(intMaxRecord).Cells(19).Value = NpgsqlDataRdr.Item("ssu_hknten")
                        ' 医学管理等
                        .Rows(intMaxRecord).Cells(20).Value = NpgsqlDataRdr.Item("sdo_hknten")
                        ' 投薬
                        .Rows(intMaxRecord).Cells(21).Value = NpgsqlDataRdr.Item("tyk_hknten")
                        ' 注射
                        .Rows(intMaxRecord).Cells(22).Value = NpgsqlDataRdr.Item("csy_hknten")
                        ' 処置
                        .Rows(intMaxRecord).Cells(23).Value = NpgsqlDataRdr.Item("syc_hknten")
                        ' 手術
                        .Rows(intMaxRecord).Cells(24).Value = NpgsqlDataRdr.Item("sjt_hknten")
                        ' 検査
                        .Rows(intMaxRecord).Cells(25).Value = NpgsqlDataRdr.Item("kns_hknten")
                        ' 画像診断
                        .Rows(intMaxRecord).Cells(26).Value = NpgsqlDataRdr.Item("gzu_hknten")
                        ' リハビリ
                        .Rows(intMaxRecord).Cells(27).Value = NpgsqlDataRdr.Item("etc_hknten")
                        ' 入院
                        .Rows(intMaxRecord).Cells(28).Value = NpgsqlDataRdr.Item("nyn_hknten")
                        ' 自費1
                        .Rows(intMaxRecord).Cells(29).Value = NpgsqlDataRdr.Item("jihi_1") + NpgsqlDataRdr.Item("jihi_1_tax")
                        ' 自費2
                        .Rows(intMaxRecord).Cells(30).Value = NpgsqlDataRdr.Item("jihi_2") + NpgsqlDataRdr.Item("jihi_2_tax")
                        ' 自費3
                        .Rows(intMaxRecord).Cells(31).Value = NpgsqlDataRdr.Item("jihi_3") + NpgsqlDataRdr.Item("jihi_3_tax")
                        ' 自費4
                        .Rows(intMaxRecord).Cells(32).Value = NpgsqlDataRdr.Item("jihi_4") + NpgsqlDataRdr.Item("jihi_4_tax")
                        ' 自費5
                        .Rows(intMaxRecord).Cells(33).Value = NpgsqlDataRdr.Item("jihi_5") + NpgsqlDataRdr.Item("jihi_5_tax")
                        ' 自費6
                        .Rows(intMaxRecord).Cells(34).Value = NpgsqlDataRdr.Item("jihi_6") + NpgsqlDataRdr.Item("jihi_6_tax")
                        ' 自費7
                        .Rows(intMaxRecord).Cells(35).Value = NpgsqlDataRdr.Item("jihi_7") + NpgsqlDataRdr.Item("jihi_7_tax")
                        ' 自費8
                        .Rows(intMaxRecord).Cells(36).Value = NpgsqlDataRdr.Item("jihi_8") + NpgsqlDataRdr.Item("jihi_8_tax")
                        ' 自費9
                        .Rows(intMaxRecord).Cells(37).Value = NpgsqlDataRdr.Item("jihi_9") + NpgsqlDataRdr.Item("jihi_9_tax")
                        ' 自費10
                        .Rows(intMaxRecord).Cells(38).Value = NpgsqlDataRdr.Item("jihi_10") + NpgsqlDataRdr.Item("jihi_10_tax")

                        intI = intI + 1
                        ' This lets the window repaint while rows are being added. Other clicks
                        ' and menu events are also processed during the loop; cmdSearch_Click
                        ' disables the search button until it ends.
                        System.Windows.Forms.Application.DoEvents()

                    Loop
                    ' The grid is shown again only after all records have been added, so it
                    ' redraws once with the full result.
                    .Visible = True
                End With

                ' The reader is closed here after the last record has been read.
                NpgsqlDataRdr.Close()
            End If

        Catch ex As Exception
            ' The grid may have been hidden when the exception occurred, so it is made visible
            ' again, and the cursor is reset before the message box appears.
            intRtn = -1
            dgvData.Visible = True
            Cursor.Current = Cursors.Default
            MessageBox.Show(ex.Message, _
                            "エラー発生", _
                            MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        ' マウスカーソルを元に戻す
        Cursor.Current = Cursors.Default
        ' A query that returns no rows still yields 0, with an empty grid.
        Set_Data = intRtn

    End Function

    ''' <summary>
    ''' Adds the 39 grid columns (indexes 0 to 38) and sets their headers, widths, alignment and
    ''' number format, then turns off sorting. Columns are added, not replaced, so each call appends
    ''' another full set. Set_Data and cmdOut_Click depend on these exact indexes.
    ''' </summary>
    Private Function Set_Grid() As Integer
        ' 機能      : グリッドを設定する
        'x　戻り値　: 0      ： 設定成功
        '            0以外   ： 設定不成功

        Dim intRtn As Integer = 0
        Dim intI As Integer

        ' カーソルを砂時計にする
        Cursor.Current = Cursors.WaitCursor

        Try

            With dgvData

                .Visible = False
                ' セル内容の表示位置（ヘッダー）
                .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                '------------------------------------------------------------------------------------
                ' データグリッド項目
                '         0       |   1   |    2     |  3   |     4     |    5   |      6     |        7
                ' 患者番号        | 患者名| フリガナ | 性別 | 生年月日 |  区分  | 保険者番号 | 保険種別 
                '        8       |   9   |   10 |   11   |     12    |    13  |      14    |        15
                ' 請求自等        |        |保険点数｜保険負担金  | 食事療養費| 生活療養  |食事生活負担|自費合計
                '        16      |    17  |    18  |   19   |     20    |    21  |      22    |        23
                ' 室料差額       | 消費税  | 請求額|初再診料  | 医学管理等  |  投薬   |   注射    |   処置
                '        24     |    25    |   26   |    27  |    28     |    29  |      30    |       
                ' 手術           |  検査    | 画像診断| リハビリ| 入院     |自費名称1|  自費名称2 |
                '------------------------------------------------------------------------------------

                .Columns.Add("column1", "患者番号")
                ' Columns.Add already sets the header from its second argument; the HeaderText
                ' assignments repeat it, and for column 3 they replace it with a shorter one.
                .Columns(0).HeaderText = "患者番号"
                .Columns(0).Width = 90
                .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("column2", "患者名")
                .Columns(1).HeaderText = "患者名"
                .Columns(1).Width = 160
                .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("column3", "フリガナ")
                .Columns(2).HeaderText = "フリガナ"
                .Columns(2).Width = 160
                .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("column4", "性別")
                ' Column 3's header becomes "性", narrower than the "性別" given to Columns.Add, to
                ' fit the 40-pixel width.
                .Columns(3).HeaderText = "性"
                .Columns(3).Width = 40
                .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                .Columns.Add("column5", "生年月日")
                .Columns(4).HeaderText = "生年月日"
                .Columns(4).Width = 90
                .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                .Columns.Add("column6", "区分")
                .Columns(5).HeaderText = "区分"
                .Columns(5).Width = 90
                .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                .Columns.Add("column7", "保険者No")
                .Columns(6).HeaderText = "保険者No"
                .Columns(6).Width = 90
                .Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns.Add("column8", "保険種別")
                .Columns(7).HeaderText = "保険種別"
                .Columns(7).Width = 120
                .Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("column9", "請求自")
                .Columns(8).HeaderText = "請求自"
                .Columns(8).Width = 90
                .Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                .Columns.Add("column10", "請求至")
                .Columns(9).HeaderText = "請求至"
                .Columns(9).Width = 90
                .Columns(9).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                .Columns.Add("column11", "保険点数")
                .Columns(10).HeaderText = "保険点数"
                .Columns(10).Width = 90
                .Columns(10).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns.Add("column12", "保険負担金")
                .Columns(11).HeaderText = "保険負担金"
                .Columns(11).Width = 90
                .Columns(11).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns.Add("column13", "食事療養費")
                .Columns(12).HeaderText = "食事療養費"
                .Columns(12).Width = 90
                .Columns(12).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns.Add("column14", "生活療養")
                .Columns(13).HeaderText = "生活療養"
                .Columns(13).Width = 90
                .Columns(13).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns.Add("column15", "食事生活負担")
                .Columns(14).HeaderText = "食事生活負担"
                .Columns(14).Width = 105
                .Columns(14).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns.Add("column16", "自費合計")
                .Columns(15).HeaderText = "自費合計"
                .Columns(15).Width = 90
                .Columns(15).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns.Add("column17", "室料差額")
                .Columns(16).HeaderText = "室料差額"
                .Columns(16).Width = 90
                .Columns(16).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns.Add("column18", "消費税")
                .Columns(17).HeaderText = "消費税"
                .Columns(17).Width = 90
                .Columns(17).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns.Add("column19", "請求金額")
                .Columns(18).HeaderText = "請求金額"
                .Columns(18).Width = 90
                .Columns(18).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns.Add("column20", "初再診料")
                .Columns(19).HeaderText = "初再診料"
                .Columns(19).Width = 90
                .Columns(19).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns.Add("column21", "医学管理等")
                .Columns(20).HeaderText = "医学管理等"
                .Columns(20).Width = 90
                .Columns(20).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns.Add("column22", "投薬")
                .Columns(21).HeaderText = "投薬"
                .Columns(21).Width = 90
                .Columns(21).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns.Add("column23", "注射")
                .Columns(22).HeaderText = "注射"
                .Columns(22).Width = 90
                .Columns(22).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns.Add("column24", "処置")
                .Columns(23).HeaderText = "処置"
                .Columns(23).Width = 90
                .Columns(23).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns.Add("column25", "手術")
                .Columns(24).HeaderText = "手術"
                .Columns(24).Width = 90
                .Columns(24).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns.Add("column26", "検査")
                .Columns(25).HeaderText = "検査"
                .Columns(25).Width = 90
                .Columns(25).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns.Add("column27", "画像診断")
                .Columns(26).HeaderText = "画像診断"
                .Columns(26).Width = 90
                .Columns(26).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns.Add("column28", "リハビリ")
                .Columns(27).HeaderText = "リハビリ"
                .Columns(27).Width = 90
                .Columns(27).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns.Add("column29", "入院")
                .Columns(28).HeaderText = "入院"
                .Columns(28).Width = 90
                .Columns(28).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns.Add("column30", "自費1")
                ' Headers for the ten self-pay columns, 29 to 38, come from strJihiName indexes 1
                ' to 10, so they show whatever names were loaded into that array before Set_Grid
                ' runs. The column names stay fixed as column30 to column39.
                .Columns(29).HeaderText = strJihiName(1)
                .Columns(29).Width = 90
                .Columns(29).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns.Add("column31", "自費2")
                .Columns(30).HeaderText = strJihiName(2)
                .Columns(30).Width = 90
                .Columns(30).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns.Add("column32", "自費3")
                .Columns(31).HeaderText = strJihiName(3)
                .Columns(31).Width = 90
                .Columns(31).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns.Add("column33", "自費4")
                .Columns(32).HeaderText = strJihiName(4)
                .Columns(32).Width = 90
                .Columns(32).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns.Add("column34", "自費5")
                .Columns(33).HeaderText = strJihiName(5)
                .Columns(33).Width = 90
                .Columns(33).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns.Add("column35", "自費6")
                .Columns(34).HeaderText = strJihiName(6)
                .Columns(34).Width = 90
                .Columns(34).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns.Add("column36", "自費7")
                .Columns(35).HeaderText = strJihiName(7)
                .Columns(35).Width = 90
                .Columns(35).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns.Add("column37", "自費8")
                .Columns(36).HeaderText = strJihiName(8)
                .Columns(36).Width = 90
                .Columns(36).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns.Add("column38", "自費9")
                .Columns(37).HeaderText = strJihiName(9)
                .Columns(37).Width = 90
                .Columns(37).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns.Add("column39", "自費10")
                .Columns(38).HeaderText = strJihiName(10)
                .Columns(38).Width = 90
                .Columns(38).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                ' Displays point and money values with thousands separators, so 1234567 shows as
                ' 1,234,567. cmdOut_Click switches these same columns to "###0" during export and
                ' back to this format afterwards.
                For intI = 10 To 38
                    .Columns.Item(intI).DefaultCellStyle.Format = "#,##0"
                Next

                ' Freezing a column also freezes every column to its left, so both 患者番号 and 患者名
                ' stay in view while the grid scrolls sideways.
                .Columns(1).Frozen = True

            End With

            ' 全ての列のソートを禁止する
            Dim objColumn As DataGridViewColumn
            ' With sorting off, the rows keep the ORDER BY kananame order from the query, and row
            ' positions stay the same ones Set_Data wrote to by index.
            For Each objColumn In dgvData.Columns
                objColumn.SortMode = DataGridViewColumnSortMode.NotSortable
            Next objColumn

            ' A click selects the whole record row instead of a single cell.
            dgvData.SelectionMode = DataGridViewSelectionMode.FullRowSelect

            dgvData.Visible = True

            intRtn = 0

        Catch ex As Exception
            MessageBox.Show(ex.Message, "エラー発生", _
                      MessageBoxButtons.OK, MessageBoxIcon.Warning)
            intRtn = -1
        End Try

        ' 0 on success, -1 after an exception, which has already been shown in a message box.
        Set_Grid = intRtn

    End Function

End Class
