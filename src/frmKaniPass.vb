''' <summary>
''' The trial check shown at every start. It records the day of the first start in the ini file
''' and sets intUserComplet: 0 to go on with the trial, 1 when a release key is registered, and
''' -1 when it is closed without either.
''' </summary>
Public Class frmKaniPass

    Private Sub frmKaniPass_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strStartDay As String
        Dim dtStartDay As Date
        Dim intLeftDay As Integer

        ' Set first, so any close without cmdTrial or a valid key, including 終了 and the window's
        ' close box, leaves -1.
        intUserComplet = -1

        '登録済みの解除キー
        If Check_PassKey(strProductID1, strProductID2, intPassHoushiki, Get_IniString("Pass", "PassKey", "")) Then
            intUserComplet = 1
            ' On a form shown with ShowDialog, this closes it as soon as Load ends, so a
            ' registered user never sees the trial check.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Exit Sub
        End If

        '初回起動日を記録
        strStartDay = Get_IniString("Pass", "StartDay", "")
        If strStartDay.Length = 0 Then
            ' Today is stored only when StartDay is empty, so the count runs from the first start.
            strStartDay = Date.Today.ToString("yyyyMMdd")
            WritePrivateProfileString("Pass", "StartDay", strStartDay, Get_IniFile())
        End If
        ' 読めない日付は期限切れとして扱う
        If Date.TryParseExact(strStartDay, "yyyyMMdd", Nothing, Globalization.DateTimeStyles.None, dtStartDay) = False Then
            ' MinValue puts the elapsed days far beyond any trial length.
            dtStartDay = Date.MinValue
        End If
        ' With 30 free days, a start 10 days ago leaves 20 and one 30 days ago leaves 0, which
        ' ends the trial. A start day 5 days ahead of today gives 35, which Min caps at 30.
        intLeftDay = Math.Min(intFreeDay, intFreeDay - (Date.Today - dtStartDay).Days)

        If intLeftDay > 0 Then
            lblMessage.Text = "試用期間の残りは " & intLeftDay.ToString & " 日です。"
        Else
            lblMessage.Text = "試用期間が終了しました。解除キーを登録して下さい。"
        End If
        cmdTrial.Enabled = (intLeftDay > 0)
    End Sub

    Private Sub cmdTrial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTrial.Click
        intUserComplet = 0
        Me.Close()
    End Sub

    Private Sub cmdPass_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPass.Click
        ' The key is trimmed both for the check and when stored, so spaces around a pasted key
        ' don't matter.
        If Check_PassKey(strProductID1, strProductID2, intPassHoushiki, txtPassKey.Text.Trim) = False Then
            MessageBox.Show("解除キーが正しくありません。", "解除キー", _
                            MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' Load checks this stored key again at each start.
        WritePrivateProfileString("Pass", "PassKey", txtPassKey.Text.Trim, Get_IniFile())
        intUserComplet = 1
        Me.Close()
    End Sub

    Private Sub lnkMember_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkMember.LinkClicked
        '解除キーの購入ページ
        System.Diagnostics.Process.Start(strMemberHP)
    End Sub

    Private Sub cmdEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEnd.Click
        Me.Close()
    End Sub

End Class
