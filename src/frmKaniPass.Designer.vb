<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKaniPass
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.cmdTrial = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtPassKey = New System.Windows.Forms.TextBox()
        Me.cmdPass = New System.Windows.Forms.Button()
        Me.lnkMember = New System.Windows.Forms.LinkLabel()
        Me.cmdEnd = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblMessage
        '
        Me.lblMessage.Location = New System.Drawing.Point(12, 12)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(400, 20)
        '
        'cmdTrial
        '
        Me.cmdTrial.Location = New System.Drawing.Point(12, 40)
        Me.cmdTrial.Name = "cmdTrial"
        Me.cmdTrial.Size = New System.Drawing.Size(130, 30)
        Me.cmdTrial.TabIndex = 0
        Me.cmdTrial.Text = "試用する(&T)"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 88)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "解除キー"
        '
        'txtPassKey
        '
        Me.txtPassKey.Location = New System.Drawing.Point(90, 85)
        Me.txtPassKey.Name = "txtPassKey"
        Me.txtPassKey.Size = New System.Drawing.Size(210, 22)
        Me.txtPassKey.TabIndex = 1
        '
        'cmdPass
        '
        Me.cmdPass.Location = New System.Drawing.Point(310, 80)
        Me.cmdPass.Name = "cmdPass"
        Me.cmdPass.Size = New System.Drawing.Size(100, 30)
        Me.cmdPass.TabIndex = 2
        Me.cmdPass.Text = "登録(&R)"
        '
        'lnkMember
        '
        Me.lnkMember.AutoSize = True
        Me.lnkMember.Location = New System.Drawing.Point(12, 125)
        Me.lnkMember.Name = "lnkMember"
        Me.lnkMember.TabIndex = 3
        Me.lnkMember.Text = "解除キーの購入はこちら"
        '
        'cmdEnd
        '
        Me.cmdEnd.Location = New System.Drawing.Point(310, 120)
        Me.cmdEnd.Name = "cmdEnd"
        Me.cmdEnd.Size = New System.Drawing.Size(100, 30)
        Me.cmdEnd.TabIndex = 4
        Me.cmdEnd.Text = "終了(&X)"
        '
        'frmKaniPass
        '
        Me.ClientSize = New System.Drawing.Size(424, 162)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.cmdTrial)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtPassKey)
        Me.Controls.Add(Me.cmdPass)
        Me.Controls.Add(Me.lnkMember)
        Me.Controls.Add(Me.cmdEnd)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmKaniPass"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "試用期間の確認"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents cmdTrial As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtPassKey As System.Windows.Forms.TextBox
    Friend WithEvents cmdPass As System.Windows.Forms.Button
    Friend WithEvents lnkMember As System.Windows.Forms.LinkLabel
    Friend WithEvents cmdEnd As System.Windows.Forms.Button
End Class
