<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_OrgGame
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lbl_tate As System.Windows.Forms.Label
    Friend WithEvents lbl_yoko As System.Windows.Forms.Label
    Friend WithEvents lbl_bomnum As System.Windows.Forms.Label
    Friend WithEvents txt_tate As System.Windows.Forms.TextBox
    Friend WithEvents txt_yoko As System.Windows.Forms.TextBox
    Friend WithEvents txt_bomnum As System.Windows.Forms.TextBox
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbl_tate = New System.Windows.Forms.Label
        Me.lbl_yoko = New System.Windows.Forms.Label
        Me.lbl_bomnum = New System.Windows.Forms.Label
        Me.txt_tate = New System.Windows.Forms.TextBox
        Me.txt_yoko = New System.Windows.Forms.TextBox
        Me.txt_bomnum = New System.Windows.Forms.TextBox
        Me.btn_OK = New System.Windows.Forms.Button
        Me.btn_Cancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lbl_tate
        '
        Me.lbl_tate.Location = New System.Drawing.Point(16, 16)
        Me.lbl_tate.Name = "lbl_tate"
        Me.lbl_tate.Size = New System.Drawing.Size(64, 20)
        Me.lbl_tate.Text = "縦"
        '
        'lbl_yoko
        '
        Me.lbl_yoko.Location = New System.Drawing.Point(16, 48)
        Me.lbl_yoko.Name = "lbl_yoko"
        Me.lbl_yoko.Size = New System.Drawing.Size(64, 20)
        Me.lbl_yoko.Text = "横"
        '
        'lbl_bomnum
        '
        Me.lbl_bomnum.Location = New System.Drawing.Point(16, 80)
        Me.lbl_bomnum.Name = "lbl_bomnum"
        Me.lbl_bomnum.Size = New System.Drawing.Size(64, 20)
        Me.lbl_bomnum.Text = "爆弾数"
        '
        'txt_tate
        '
        Me.txt_tate.Location = New System.Drawing.Point(88, 14)
        Me.txt_tate.Name = "txt_tate"
        Me.txt_tate.Size = New System.Drawing.Size(64, 19)
        Me.txt_tate.TabIndex = 0
        '
        'txt_yoko
        '
        Me.txt_yoko.Location = New System.Drawing.Point(88, 46)
        Me.txt_yoko.Name = "txt_yoko"
        Me.txt_yoko.Size = New System.Drawing.Size(64, 19)
        Me.txt_yoko.TabIndex = 1
        '
        'txt_bomnum
        '
        Me.txt_bomnum.Location = New System.Drawing.Point(88, 78)
        Me.txt_bomnum.Name = "txt_bomnum"
        Me.txt_bomnum.Size = New System.Drawing.Size(64, 19)
        Me.txt_bomnum.TabIndex = 2
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(168, 14)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(80, 24)
        Me.btn_OK.TabIndex = 3
        Me.btn_OK.Text = "OK"
        '
        'btn_Cancel
        '
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.Location = New System.Drawing.Point(168, 46)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(80, 24)
        Me.btn_Cancel.TabIndex = 4
        Me.btn_Cancel.Text = "キャンセル"
        '
        'frm_OrgGame
        '
        Me.AcceptButton = Me.btn_OK
        Me.CancelButton = Me.btn_Cancel
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(264, 114)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.txt_bomnum)
        Me.Controls.Add(Me.txt_yoko)
        Me.Controls.Add(Me.txt_tate)
        Me.Controls.Add(Me.lbl_bomnum)
        Me.Controls.Add(Me.lbl_yoko)
        Me.Controls.Add(Me.lbl_tate)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_OrgGame"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "盤面の変更"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
