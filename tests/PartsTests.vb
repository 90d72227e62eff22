''' <summary>
''' The trial check and the date rules that the search rests on.
''' </summary>
Public Class PartsTests

    <Fact>
    Public Sub Trial_counts_the_days_from_the_first_start_and_refuses_keys()
        IO.File.Delete(Get_IniFile())
        intFreeDay = 30
        Using dlg As New DialogAnswers(DialogAnswers.Press("OK"))
            Dim frm As New frmKaniPass
            frm.Show()
            Assert.Equal("試用期間の残りは 30 日です。", frm.lblMessage.Text)
            Assert.Equal(Date.Today.ToString("yyyyMMdd"), Get_IniString("Pass", "StartDay", ""))
            frm.txtPassKey.Text = "B7B-UW-0001"
            frm.cmdPass.PerformClick()
            Assert.Equal({"解除キーが正しくありません。"}, dlg.Messages)
            Assert.Equal(-1, intUserComplet)
            frm.cmdTrial.PerformClick()
            Assert.Equal(0, intUserComplet)
        End Using

        ' More than intFreeDay days after the first start the trial is not offered, and closing ends it.
        IO.File.WriteAllLines(Get_IniFile(), {"[Pass]", "StartDay=" & Date.Today.AddDays(-31).ToString("yyyyMMdd")})
        Dim frmOver As New frmKaniPass
        frmOver.Show()
        Assert.False(frmOver.cmdTrial.Enabled)
        frmOver.Close()
        Assert.Equal(-1, intUserComplet)
    End Sub

    <Fact>
    Public Sub Dates_convert_to_eras_from_each_era_first_day()
        Assert.Equal({"T15.12.24", "S01.12.25", "S64.01.07", "H01.01.08", "H31.04.30", "R01.05.01", ""},
                     {"19261224", "19261225", "19890107", "19890108", "20190430", "20190501", ""}.Select(AddressOf Convert_ORCADate_Wareki2))
        Assert.Equal({"2026/12/01", ""}, {"20261201", ""}.Select(AddressOf Convert_ORCADate))
    End Sub

End Class
