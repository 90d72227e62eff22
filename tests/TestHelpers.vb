Imports Npgsql

' The tests share the program's module state, the ini file and the database: one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Answers the modal dialogs that the program opens while a test drives it: each answer goes to
''' the next dialog that shows, in turn. The texts of the message boxes are kept in Messages.
''' </summary>
Friend Class DialogAnswers
    Implements IDisposable

    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly queAnswer As New Queue(Of Action(Of Form))
    Private ReadOnly lstSeen As New List(Of Form)
    Private WithEvents tmrPoll As New Timer With {.Interval = 50}

    Public Sub New(ByVal ParamArray answers() As Action(Of Form))
        For Each answer In answers
            queAnswer.Enqueue(answer)
        Next
        tmrPoll.Start()
    End Sub

    Private Sub tmrPoll_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrPoll.Tick
        For Each frm As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form))
            If frm.Modal AndAlso frm.Visible AndAlso Not lstSeen.Contains(frm) Then
                lstSeen.Add(frm)
                Dim fldText = frm.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                If fldText IsNot Nothing Then Messages.Add(CStr(fldText.GetValue(frm)))
                If queAnswer.Count > 0 Then queAnswer.Dequeue()(frm) Else frm.Close()
                Exit For
            End If
        Next
    End Sub

    ' An answer that presses the button with this text (message boxes: OK, Yes, No; file dialog: Save, Cancel).
    Public Shared Function Press(ByVal strText As String) As Action(Of Form)
        Return Sub(frm) Find_Button(frm, strText).PerformClick()
    End Function

    Private Shared Function Find_Button(ByVal ctlParent As Control, ByVal strText As String) As Button
        For Each ctl As Control In ctlParent.Controls
            If TypeOf ctl Is Button AndAlso ctl.Text = strText Then Return CType(ctl, Button)
            Dim btn = Find_Button(ctl, strText)
            If btn IsNot Nothing Then Return btn
        Next
        Return Nothing
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        tmrPoll.Dispose()
    End Sub

End Class

''' <summary>
''' The program's settings file, the local ORCA database stand-in and the start of frmMain as the
''' program does it: through the trial check.
''' </summary>
Friend Module TestHelpers

    Public ReadOnly strConnection As String = "Host=127.0.0.1;Port=5432;Database=orca;Username=orca;Password=orca"

    ' Writes the ini file beside the program; the trial starts today.
    Public Sub Write_Ini(ByVal ParamArray strLines() As String)
        IO.File.WriteAllLines(Get_IniFile(), {"[Pass]", "StartDay=" & Date.Today.ToString("yyyyMMdd")}.Concat(strLines), _
                              System.Text.Encoding.GetEncoding("shift_jis"))
    End Sub

    Public Sub Write_Ini_ORCA(Optional ByVal strPassword As String = "orca")
        Write_Ini("[ORCA]", "IPAddress=127.0.0.1", "Port=5432", "DBName=orca", "User=orca", "Password=" & strPassword)
    End Sub

    ' Shows frmMain as Sub Main does; its load opens the trial check first.
    Public Function Start_Main() As frmMain
        Dim frm As New frmMain
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    ' An answer that continues the trial in frmKaniPass.
    Public ReadOnly Continue_Trial As Action(Of Form) = Sub(frm) CType(frm, frmKaniPass).cmdTrial.PerformClick()

    ' Empties the ORCA tables and adds one inpatient billing record for each of objRecords:
    ' ptid, kananame, name, sex, birthday, createkbn, skyedymd, total_hknten, has a tbl_syunou_nyuin row.
    Public Sub Seed(ByVal ParamArray objRecords()() As Object)
        Using cnORCA As New NpgsqlConnection(strConnection)
            cnORCA.Open()
            Exec(cnORCA, "TRUNCATE tbl_ptnum, tbl_ptinf, tbl_pthkninf, tbl_hkncombi, tbl_syunou_main, tbl_syunou_nyuin")
            For Each r In objRecords
                Exec(cnORCA, "INSERT INTO tbl_ptnum VALUES (1, @p0, @p1)", r(0), "0000" & r(0).ToString)
                Exec(cnORCA, "INSERT INTO tbl_ptinf VALUES (1, @p0, @p1, @p2, @p3, @p4)", r(0), r(1), r(2), r(3), r(4))
                Exec(cnORCA, "INSERT INTO tbl_pthkninf VALUES (1, @p0, @p0, '06130012')", r(0))
                Exec(cnORCA, "INSERT INTO tbl_hkncombi VALUES (1, @p0, 1, @p0, '国保', '難病')", r(0))
                Exec(cnORCA, "INSERT INTO tbl_syunou_main (hospnum, ptid, denpnum, nyugaikbn, denpjtikbn, createkbn, skystymd, skyedymd, " & _
                     "hkncombinum, total_hknten, jihi_1, jihi_1_tax) VALUES (1, @p0, @p0, '1', '1', @p1, '20261201', @p2, '0001', @p3, 1000, 80)", _
                     r(0), r(5), r(6), r(7))
                If CBool(r(8)) Then Exec(cnORCA, "INSERT INTO tbl_syunou_nyuin VALUES (1, @p0, @p0, '1', 3000, 300, 6900, 1380, 0)", r(0))
            Next
        End Using
    End Sub

    Private Sub Exec(ByVal cnORCA As NpgsqlConnection, ByVal strSQL As String, ByVal ParamArray objValues() As Object)
        Using cmd As New NpgsqlCommand(strSQL, cnORCA)
            For intI As Integer = 0 To objValues.Length - 1
                cmd.Parameters.AddWithValue("p" & intI.ToString, objValues(intI))
            Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

End Module
