''' <summary>
''' The program's jobs, driven through frmMain as a user does: every start passes the trial check.
''' </summary>
Public Class MainTests

    ''' <summary>
    ''' The same encoding DGV2CSV writes, so the CSV reads back as written.
    ''' </summary>
    Private ReadOnly encSJIS As System.Text.Encoding = System.Text.Encoding.GetEncoding("shift_jis")

    ' ptid, kananame, name, sex, birthday, createkbn, skyedymd, total_hknten, has a tbl_syunou_nyuin row
    Private ReadOnly objYamada() As Object = {1, "ヤマダ タロウ", "山田 太郎", "1", "19650312", "2", "20261215", 12345, True}
    ''' <summary>
    ''' This name holds a comma and quotes to exercise CSV quoting, and the birthday equals the
    ''' newest era start in the table, giving R01.
    ''' </summary>
    Private ReadOnly objAoki() As Object = {2, "アオキ ハナコ", "青木, ""花子""", "2", "20190501", "1", "20261201", 500, False}
    ''' <summary>
    ''' The birthday is one day before an era start, and the end day is one past the first search
    ''' range, so this record shows only in the wider searches.
    ''' </summary>
    Private ReadOnly objSato() As Object = {3, "サトウ ジロウ", "佐藤 次郎", "1", "19890107", "2", "20261216", 800, True}

    Private Sub Search(ByVal frm As frmMain, ByVal dtFrom As Date, ByVal dtTo As Date, ByVal strData As String)
        frm.txtSDay1.Value = dtFrom
        frm.txtSDay2.Value = dtTo
        frm.cmbData.Text = strData
        frm.cmdSearch.PerformClick()
    End Sub

    Private Function Column(ByVal frm As frmMain, ByVal intCol As Integer) As String()
        ' The text each row shows in one column, top to bottom.
        Return frm.dgvData.Rows.Cast(Of DataGridViewRow).Select(Function(r) Convert.ToString(r.Cells(intCol).FormattedValue)).ToArray
    End Function

    <Fact>
    Public Sub First_start_asks_for_the_ORCA_settings_then_connects_and_builds_the_grid()
        Write_Ini()
        ' The answers come in order: the trial check, OK to the message that asks for the
        ' settings, then the settings form filled in and confirmed.
        Using dlg As New DialogAnswers(Continue_Trial, DialogAnswers.Press("OK"),
                                       Sub(frmDlg)
                                           Dim frmSet = CType(frmDlg, frmORCASetting2_2)
                                           frmSet.txtIPAddress.Text = "127.0.0.1"
                                           frmSet.txtPassword.Text = "orca"
                                           frmSet.cmdOK.PerformClick()
                                       End Sub)
            Dim frm = Start_Main()
            Assert.Equal({"ORCAの接続設定を行って下さい。"}, dlg.Messages)
            Assert.Equal("ORCA　入院請求データ出力 - 試用中", frm.Text)
            Assert.Equal(Data.ConnectionState.Open, NpgsqlConn.State)
            Assert.Equal(39, frm.dgvData.Columns.Count)
            ' On this fresh ini, columns 29 to 38 are headed 自費1 to 自費10.
            Assert.Equal("自費1", frm.dgvData.Columns(29).HeaderText)
            Assert.Equal("自費10", frm.dgvData.Columns(38).HeaderText)
            frm.Close()
        End Using
        ' The settings were saved: the next start connects without asking.
        NpgsqlConn.Close()
        Using dlg As New DialogAnswers(Continue_Trial)
            Dim frm = Start_Main()
            ' No message came, so the saved settings were used without asking.
            Assert.Empty(dlg.Messages)
            Assert.Equal(Data.ConnectionState.Open, NpgsqlConn.State)
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub A_wrong_password_shows_the_error_and_the_window_still_opens()
        Write_Ini_ORCA("wrong")
        Using dlg As New DialogAnswers(Continue_Trial)
            Dim frm = Start_Main()
            ' Single also fails if the error came up more than once.
            Assert.Contains("password authentication failed", dlg.Messages.Single)
            Assert.True(frm.Visible)
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub Search_lists_the_records_of_the_date_range_in_kana_order()
        ' Kana order puts Aoki before Sato before Yamada.
        Seed(objYamada, objAoki, objSato)
        Write_Ini_ORCA()
        Using dlg As New DialogAnswers(Continue_Trial)
            Dim frm = Start_Main()
            ' A range with no records leaves the grid empty, and the next search still runs.
            Search(frm, #11/1/2026#, #11/30/2026#, "")
            Assert.Equal(0, frm.dgvData.Rows.Count)

            Search(frm, #12/1/2026#, #12/15/2026#, "")
            ' Row 0 is Aoki, first in kana order. The name appears as stored, since quoting
            ' happens only in the CSV, and createkbn 1 shows as 退院請求.
            Assert.Equal({"00002", "青木, ""花子""", "アオキ ハナコ", "女", "R01.05.01", "退院請求", "06130012", "国保難病",
                          "2026/12/01", "2026/12/01", "500"},
                         frm.dgvData.Rows(0).Cells.Cast(Of DataGridViewCell).Take(11).Select(Function(c) Convert.ToString(c.FormattedValue)))
            ' Row 1 is Yamada. Reading Value rather than FormattedValue shows the grid holds sex,
            ' era date and kind already as text.
            Assert.Equal({"男", "S40.03.12", "入院請求"}, {3, 4, 5}.Select(Function(i) Convert.ToString(frm.dgvData.Rows(1).Cells(i).Value)))
            ' Amounts: self-pay 1 with its tax; the room charge only where tbl_syunou_nyuin has a row.
            Assert.Equal({"1,080", "1,080"}, Column(frm, 29))
            Assert.Equal({"", "3,000"}, Column(frm, 16))
            ' Skip(1) drops Aoki; Yamada's 12345 points show with a thousands separator.
            Assert.Equal({"12,345"}, Column(frm, 10).Skip(1))

            ' The wider range takes in Sato, and the filter keeps the createkbn 2 records, still
            ' in kana order.
            Search(frm, #12/1/2026#, #12/16/2026#, "入院請求のみ")
            Assert.Equal({"サトウ ジロウ", "ヤマダ タロウ"}, Column(frm, 2))
            Search(frm, #12/1/2026#, #12/16/2026#, "退院請求のみ")
            Assert.Equal({"アオキ ハナコ"}, Column(frm, 2))
            Assert.Empty(dlg.Messages)
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub CSV_output_writes_the_grid_with_plain_numbers_to_the_chosen_file()
        Seed(objYamada, objAoki)
        Write_Ini_ORCA()
        ' Files from earlier runs are removed so that Single below finds this run's file.
        For Each strOld In IO.Directory.GetFiles(Get_AppPath(), "入院請求-*.csv")
            IO.File.Delete(strOld)
        Next
        ' The answers pair with the dialogs in turn: OK to the no-search message, Cancel in the
        ' first save dialog, OK to the message that follows, Save in the second dialog, and OK to
        ' the done message.
        Using dlg As New DialogAnswers(Continue_Trial, DialogAnswers.Press("OK"),
                                       DialogAnswers.Press("Cancel"), DialogAnswers.Press("OK"),
                                       DialogAnswers.Press("Save"), DialogAnswers.Press("OK"))
            Dim frm = Start_Main()
            ' Before any search, output only warns.
            frm.cmdOut.PerformClick()
            Search(frm, #12/1/2026#, #12/15/2026#, "")
            frm.cmdOut.PerformClick()
            frm.cmdOut.PerformClick()

            Assert.Equal("検索を実行後に行って下さい。", dlg.Messages(0))
            Assert.Equal("保存するファイル名を指定して下さい。", dlg.Messages(1))
            Dim strFile = IO.Directory.GetFiles(Get_AppPath(), "入院請求-*.csv").Single
            Assert.EndsWith("で出力しました。", dlg.Messages(2))
            Dim strLines = IO.File.ReadAllLines(strFile, encSJIS)
            ' A header plus the two seeded rows.
            Assert.Equal(3, strLines.Length)
            Assert.StartsWith("患者番号,患者名,フリガナ,性,生年月日,区分,保険者No,保険種別,請求自,請求至,保険点数,", strLines(0))
            ' The name with a comma and quotes is wrapped with its quotes doubled, and the numbers
            ' carry no separators although the grid shows them.
            Assert.StartsWith("00002,""青木, """"花子"""""",アオキ ハナコ,女,R01.05.01,退院請求,06130012,国保難病,2026/12/01,2026/12/01,500,", strLines(1))
            Assert.StartsWith("00001,山田 太郎,ヤマダ タロウ,男,S40.03.12,入院請求,06130012,国保難病,2026/12/01,2026/12/15,12345,", strLines(2))
            ' The column keeps its #,##0 display format after the output.
            Assert.Equal("#,##0", frm.dgvData.Columns(10).DefaultCellStyle.Format)
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub ORCA_settings_show_the_saved_settings_and_save_a_change()
        Dim strShown As String = ""
        Write_Ini_ORCA()
        ' The first visit changes the database name and presses OK; the second types another name
        ' and cancels.
        Using dlg As New DialogAnswers(Continue_Trial,
                                       Sub(frmDlg)
                                           Dim frmSet = CType(frmDlg, frmORCASetting2_2)
                                           strShown = frmSet.txtIPAddress.Text & " " & frmSet.txtPort.Text & " " & frmSet.txtDBName.Text
                                           frmSet.txtDBName.Text = "orca2"
                                           frmSet.cmdOK.PerformClick()
                                       End Sub,
                                       Sub(frmDlg)
                                           CType(frmDlg, frmORCASetting2_2).txtDBName.Text = "orca3"
                                           CType(frmDlg, frmORCASetting2_2).cmdCancel.PerformClick()
                                       End Sub)
            Dim frm = Start_Main()
            frm.mnuToolORCA.PerformClick()
            frm.mnuToolORCA.PerformClick()
            frm.Close()
        End Using
        Assert.Equal("127.0.0.1 5432 orca", strShown)
        ' Memory and the ini both hold orca2, so the Cancel discarded orca3.
        Assert.Equal("orca2", strORCADBName)
        Assert.Equal("orca2", Get_IniString("ORCA", "DBName", ""))
    End Sub

    <Fact>
    Public Sub Options_save_the_self_pay_names_that_head_the_grid_after_a_restart()
        Write_Ini_ORCA()
        Using dlg As New DialogAnswers(Continue_Trial,
                                       Sub(frmDlg)
                                           ' The third text box, which the restart below expects
                                           ' as the header of column 31.
                                           frmDlg.Controls.OfType(Of TextBox).ElementAt(2).Text = "差額ベッド"
                                           CType(frmDlg, frmOption).cmdOK.PerformClick()
                                       End Sub,
                                       Sub(frmDlg)
                                           ' Typed and then cancelled, so column 32 must keep 自費4.
                                           frmDlg.Controls.OfType(Of TextBox).ElementAt(3).Text = "文書料"
                                           CType(frmDlg, frmOption).cmdCancel.PerformClick()
                                       End Sub)
            Dim frm = Start_Main()
            frm.mnuToolOption.PerformClick()
            frm.mnuToolOption.PerformClick()
            frm.Close()
        End Using
        ' A new start reads the saved names back.
        Using dlg As New DialogAnswers(Continue_Trial)
            Dim frm = Start_Main()
            Assert.Equal({"自費1", "自費2", "差額ベッド", "自費4"}, {29, 30, 31, 32}.Select(Function(i) frm.dgvData.Columns(i).HeaderText))
            frm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub About_shows_the_name_version_and_copyright_of_the_program()
        Dim strShown As String = ""
        Write_Ini_ORCA()
        Using dlg As New DialogAnswers(Continue_Trial,
                                       Sub(frmDlg)
                                           Dim frmAbout = CType(frmDlg, frmAbout2)
                                           ' Joined with | so that one assertion covers all three
                                           ' labels.
                                           strShown = frmAbout.lblProduct.Text & "|" & frmAbout.lblVersion.Text & "|" & frmAbout.lblCopyright.Text
                                           frmAbout.cmdOK.PerformClick()
                                       End Sub)
            Dim frm = Start_Main()
            frm.mnuHelpAbout.PerformClick()
            frm.Close()
        End Using
        Assert.Equal("ORCA　入院請求データ出力|バージョン 1.0.0.0|Copyright (C) 2015", strShown)
    End Sub

    ' Serves strPage to one request, as the proxy that the program's web requests go through.
    Private Sub Serve_Once(ByVal lsnProxy As Net.Sockets.TcpListener, ByVal strPage As String)
        ' Runs on another thread because the click under test waits for the reply on this one.
        Threading.Tasks.Task.Run(Sub()
                                     Using tcpClient = lsnProxy.AcceptTcpClient(), stmClient = tcpClient.GetStream()
                                         Dim rdRequest As New IO.StreamReader(stmClient)
                                         ' Reads the request headers up to the blank line that
                                         ' ends them.
                                         Do While rdRequest.ReadLine().Length > 0
                                         Loop
                                         ' HTTP/1.0 with no length given, so closing the
                                         ' connection at the end of Using ends the body.
                                         Dim bytResponse = System.Text.Encoding.UTF8.GetBytes("HTTP/1.0 200 OK" & vbCrLf & vbCrLf & strPage)
                                         stmClient.Write(bytResponse, 0, bytResponse.Length)
                                     End Using
                                 End Sub)
    End Sub

    <Fact>
    Public Sub Update_check_compares_the_version_on_the_update_page_with_its_own()
        ' Port 0 lets the system pick a free port, which is read back below.
        Dim lsnProxy As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        Write_Ini_ORCA()
        lsnProxy.Start()
        ' Requests made through WebRequest, WebClient included, go to this listener whatever
        ' strUpdateURL names.
        Net.WebRequest.DefaultWebProxy = New Net.WebProxy("http://127.0.0.1:" & CType(lsnProxy.LocalEndpoint, Net.IPEndPoint).Port.ToString)
        Using dlg As New DialogAnswers(Continue_Trial, DialogAnswers.Press("No"))
            Dim frm = Start_Main()
            Serve_Once(lsnProxy, "<p>1.1.0 (2026/12/01)</p><p>1.0.0 (2015/07/22)</p>")
            frm.mnuHelpUpdate.PerformClick()
            Serve_Once(lsnProxy, "<p>1.0.0 (2015/07/22)</p>")
            frm.mnuHelpUpdate.PerformClick()
            ' With the listener stopped, the request fails and the failure message is the third.
            lsnProxy.Stop()
            frm.mnuHelpUpdate.PerformClick()
            frm.Close()

            Assert.StartsWith("新しいバージョン 1.1.0 があります。", dlg.Messages(0))
            Assert.Equal("お使いのバージョン 1.0.0.0 は最新です。", dlg.Messages(1))
            Assert.StartsWith("バージョン情報を取得できませんでした。", dlg.Messages(2))
        End Using
        ' Reset so that later tests connect directly.
        Net.WebRequest.DefaultWebProxy = Nothing
    End Sub

    <Fact>
    Public Sub Manual_is_enabled_only_when_manual_pdf_stands_beside_the_program()
        Dim strManual = IO.Path.Combine(Get_AppPath(), "manual.pdf")
        Write_Ini_ORCA()
        IO.File.Delete(strManual)
        ' Two starts, each passing the trial check.
        Using dlg As New DialogAnswers(Continue_Trial, Continue_Trial)
            Dim frm = Start_Main()
            Assert.False(frm.mnuHelpManual.Enabled)
            frm.Close()
            ' An empty file is enough; only whether it exists at start counts.
            IO.File.WriteAllText(strManual, "")
            frm = Start_Main()
            Assert.True(frm.mnuHelpManual.Enabled)
            frm.Close()
        End Using
        IO.File.Delete(strManual)
    End Sub

    <Fact>
    Public Sub Exit_button_and_menu_close_the_window()
        Write_Ini_ORCA()
        Using dlg As New DialogAnswers(Continue_Trial, Continue_Trial)
            Dim frm = Start_Main()
            ' Both ways close and dispose the window.
            frm.cmdEnd.PerformClick()
            Assert.True(frm.IsDisposed)
            frm = Start_Main()
            frm.mnuFileEnd.PerformClick()
            Assert.True(frm.IsDisposed)
        End Using
    End Sub

End Class
