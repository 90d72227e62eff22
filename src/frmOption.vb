''' <summary>
''' The ten self-pay names strJihiName(1) to (10). OK stores them and saves them with Put_Sys;
''' キャンセル changes nothing.
''' </summary>
Public Class frmOption

    ''' <summary>
    ''' Indexes 1 to 10 match strJihiName; element 0 stays unused.
    ''' </summary>
    Private txtJihi(10) As TextBox

    Private Sub frmOption_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim intI As Integer

        For intI = 1 To 10
            ' Label and box share a 28-pixel row, and the label sits 3 pixels lower so it lines up
            ' with the box's text.
            Me.Controls.Add(New Label With {.AutoSize = True, .Text = "自費" & intI.ToString, _
                                            .Location = New Point(12, 18 + (intI - 1) * 28)})
            txtJihi(intI) = New TextBox With {.Text = strJihiName(intI), .TabIndex = intI - 1, _
                                              .Location = New Point(80, 15 + (intI - 1) * 28), .Size = New Size(240, 22)}
            Me.Controls.Add(txtJihi(intI))
        Next
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim intI As Integer

        For intI = 1 To 10
            ' Names are trimmed, and a blank box stores an empty name.
            strJihiName(intI) = txtJihi(intI).Text.Trim
        Next
        Put_Sys()
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

End Class
