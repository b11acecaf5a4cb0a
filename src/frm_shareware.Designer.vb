<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_shareware
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lbl_message As System.Windows.Forms.Label
    Friend WithEvents lbl_key As System.Windows.Forms.Label
    Friend WithEvents txt_key As System.Windows.Forms.TextBox
    Friend WithEvents btn_regist As System.Windows.Forms.Button
    Friend WithEvents btn_close As System.Windows.Forms.Button

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbl_message = New System.Windows.Forms.Label
        Me.lbl_key = New System.Windows.Forms.Label
        Me.txt_key = New System.Windows.Forms.TextBox
        Me.btn_regist = New System.Windows.Forms.Button
        Me.btn_close = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lbl_message
        '
        Me.lbl_message.Location = New System.Drawing.Point(16, 16)
        Me.lbl_message.Name = "lbl_message"
        Me.lbl_message.Size = New System.Drawing.Size(296, 40)
        Me.lbl_message.Text = "このゲームはシェアウェアです。" & Global.Microsoft.VisualBasic.ChrW(10) & "登録キーをお持ちの方は入力してください。"
        '
        'lbl_key
        '
        Me.lbl_key.Location = New System.Drawing.Point(16, 68)
        Me.lbl_key.Name = "lbl_key"
        Me.lbl_key.Size = New System.Drawing.Size(64, 20)
        Me.lbl_key.Text = "登録キー"
        '
        'txt_key
        '
        Me.txt_key.Location = New System.Drawing.Point(88, 66)
        Me.txt_key.Name = "txt_key"
        Me.txt_key.Size = New System.Drawing.Size(224, 19)
        Me.txt_key.TabIndex = 0
        '
        'btn_regist
        '
        Me.btn_regist.Location = New System.Drawing.Point(144, 100)
        Me.btn_regist.Name = "btn_regist"
        Me.btn_regist.Size = New System.Drawing.Size(80, 24)
        Me.btn_regist.TabIndex = 1
        Me.btn_regist.Text = "登録"
        '
        'btn_close
        '
        Me.btn_close.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_close.Location = New System.Drawing.Point(232, 100)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.Size = New System.Drawing.Size(80, 24)
        Me.btn_close.TabIndex = 2
        Me.btn_close.Text = "閉じる"
        '
        'frm_shareware
        '
        Me.AcceptButton = Me.btn_regist
        Me.CancelButton = Me.btn_close
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(328, 138)
        Me.Controls.Add(Me.btn_close)
        Me.Controls.Add(Me.btn_regist)
        Me.Controls.Add(Me.txt_key)
        Me.Controls.Add(Me.lbl_key)
        Me.Controls.Add(Me.lbl_message)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_shareware"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "シェアウェア"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
