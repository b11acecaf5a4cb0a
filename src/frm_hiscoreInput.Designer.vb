<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_hiscoreInput
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents pbx_inputPic As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbl_NUM As System.Windows.Forms.Label
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents txt_name As System.Windows.Forms.TextBox
    Friend WithEvents lbl_score As System.Windows.Forms.Label

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frm_hiscoreInput))
        Me.pbx_inputPic = New System.Windows.Forms.PictureBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.lbl_NUM = New System.Windows.Forms.Label
        Me.txt_name = New System.Windows.Forms.TextBox
        Me.btn_OK = New System.Windows.Forms.Button
        Me.lbl_score = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'pbx_inputPic
        '
        Me.pbx_inputPic.Image = CType(resources.GetObject("pbx_inputPic.Image"), System.Drawing.Image)
        Me.pbx_inputPic.Location = New System.Drawing.Point(8, 8)
        Me.pbx_inputPic.Name = "pbx_inputPic"
        Me.pbx_inputPic.Size = New System.Drawing.Size(136, 104)
        Me.pbx_inputPic.TabIndex = 0
        Me.pbx_inputPic.TabStop = False
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(160, 88)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(176, 24)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "おめでとうございます。"
        '
        'lbl_NUM
        '
        Me.lbl_NUM.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_NUM.Location = New System.Drawing.Point(160, 64)
        Me.lbl_NUM.Name = "lbl_NUM"
        Me.lbl_NUM.Size = New System.Drawing.Size(130, 16)
        Me.lbl_NUM.TabIndex = 1
        Me.lbl_NUM.Text = "位ランクイン"
        '
        'txt_name
        '
        Me.txt_name.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_name.Location = New System.Drawing.Point(8, 128)
        Me.txt_name.Name = "txt_name"
        Me.txt_name.Size = New System.Drawing.Size(272, 22)
        Me.txt_name.TabIndex = 2
        Me.txt_name.Text = "名前を入力できます"
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(200, 168)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(80, 24)
        Me.btn_OK.TabIndex = 3
        Me.btn_OK.Text = "OK"
        '
        'lbl_score
        '
        Me.lbl_score.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_score.Location = New System.Drawing.Point(160, 40)
        Me.lbl_score.Name = "lbl_score"
        Me.lbl_score.Size = New System.Drawing.Size(130, 16)
        Me.lbl_score.TabIndex = 4
        Me.lbl_score.Text = "記録："
        '
        'frm_hiscoreInput
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(306, 199)
        Me.Controls.Add(Me.lbl_score)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.txt_name)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.pbx_inputPic)
        Me.Controls.Add(Me.lbl_NUM)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_hiscoreInput"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ハイスコア"
        Me.ResumeLayout(False)

    End Sub

End Class
