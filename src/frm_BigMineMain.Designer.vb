Partial Class frm_BigMineMain
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナ で生成されたコード "

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents pbx_masuContainer As System.Windows.Forms.PictureBox
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents pbx_BomNum As System.Windows.Forms.PictureBox
    Friend WithEvents pbx_cont As System.Windows.Forms.PictureBox
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem15 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem17 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem19 As System.Windows.Forms.MenuItem
    Friend WithEvents menu_game As System.Windows.Forms.MenuItem
    Friend WithEvents menu_start As System.Windows.Forms.MenuItem
    Friend WithEvents menu_LV1 As System.Windows.Forms.MenuItem
    Friend WithEvents menu_LV2 As System.Windows.Forms.MenuItem
    Friend WithEvents menu_LV3 As System.Windows.Forms.MenuItem
    Friend WithEvents menu_LVOrg As System.Windows.Forms.MenuItem
    Friend WithEvents menu_useQ As System.Windows.Forms.MenuItem
    Friend WithEvents menu_useSound As System.Windows.Forms.MenuItem
    Friend WithEvents menu_Hiscore As System.Windows.Forms.MenuItem
    Friend WithEvents menu_end As System.Windows.Forms.MenuItem
    Friend WithEvents menu_help As System.Windows.Forms.MenuItem
    Friend WithEvents menu_version As System.Windows.Forms.MenuItem
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents pbx_TimeNum As System.Windows.Forms.PictureBox
    Friend WithEvents menu_regist As System.Windows.Forms.MenuItem
    Friend WithEvents menu_SPTyphoon As System.Windows.Forms.MenuItem
    Friend WithEvents menu_SPTatami As System.Windows.Forms.MenuItem
    Friend WithEvents menu_SPTujo As System.Windows.Forms.MenuItem
    Friend WithEvents menu_hidcoreClear As System.Windows.Forms.MenuItem
    'メモ: 以下の手順で Windows フォーム デザイナを使用して変更できます。  
    'Windows フォーム デザイナを使用して変更してください。  
    '　コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frm_BigMineMain))
        Me.pbx_masuContainer = New System.Windows.Forms.PictureBox()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu()
        Me.menu_game = New System.Windows.Forms.MenuItem()
        Me.menu_start = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.menu_LV1 = New System.Windows.Forms.MenuItem()
        Me.menu_LV2 = New System.Windows.Forms.MenuItem()
        Me.menu_LV3 = New System.Windows.Forms.MenuItem()
        Me.menu_LVOrg = New System.Windows.Forms.MenuItem()
        Me.MenuItem15 = New System.Windows.Forms.MenuItem()
        Me.menu_SPTujo = New System.Windows.Forms.MenuItem()
        Me.menu_SPTyphoon = New System.Windows.Forms.MenuItem()
        Me.menu_SPTatami = New System.Windows.Forms.MenuItem()
        Me.MenuItem8 = New System.Windows.Forms.MenuItem()
        Me.menu_useQ = New System.Windows.Forms.MenuItem()
        Me.menu_useSound = New System.Windows.Forms.MenuItem()
        Me.MenuItem11 = New System.Windows.Forms.MenuItem()
        Me.menu_Hiscore = New System.Windows.Forms.MenuItem()
        Me.menu_hidcoreClear = New System.Windows.Forms.MenuItem()
        Me.MenuItem13 = New System.Windows.Forms.MenuItem()
        Me.menu_end = New System.Windows.Forms.MenuItem()
        Me.MenuItem17 = New System.Windows.Forms.MenuItem()
        Me.menu_help = New System.Windows.Forms.MenuItem()
        Me.MenuItem19 = New System.Windows.Forms.MenuItem()
        Me.menu_version = New System.Windows.Forms.MenuItem()
        Me.menu_regist = New System.Windows.Forms.MenuItem()
        Me.pbx_BomNum = New System.Windows.Forms.PictureBox()
        Me.pbx_cont = New System.Windows.Forms.PictureBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.pbx_TimeNum = New System.Windows.Forms.PictureBox()
        Me.SuspendLayout()
        '
        'pbx_masuContainer
        '
        Me.pbx_masuContainer.BackColor = System.Drawing.Color.Gainsboro
        Me.pbx_masuContainer.Location = New System.Drawing.Point(4, 43)
        Me.pbx_masuContainer.Name = "pbx_masuContainer"
        Me.pbx_masuContainer.Size = New System.Drawing.Size(597, 196)
        Me.pbx_masuContainer.TabIndex = 0
        Me.pbx_masuContainer.TabStop = False
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menu_game, Me.MenuItem17})
        '
        'menu_game
        '
        Me.menu_game.Index = 0
        Me.menu_game.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menu_start, Me.MenuItem3, Me.menu_LV1, Me.menu_LV2, Me.menu_LV3, Me.menu_LVOrg, Me.MenuItem15, Me.MenuItem8, Me.menu_useQ, Me.menu_useSound, Me.MenuItem11, Me.menu_Hiscore, Me.menu_hidcoreClear, Me.MenuItem13, Me.menu_end})
        Me.menu_game.Text = "ゲーム"
        '
        'menu_start
        '
        Me.menu_start.Index = 0
        Me.menu_start.Shortcut = System.Windows.Forms.Shortcut.F2
        Me.menu_start.Text = "スタート"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 1
        Me.MenuItem3.Text = "-"
        '
        'menu_LV1
        '
        Me.menu_LV1.Checked = True
        Me.menu_LV1.Index = 2
        Me.menu_LV1.Text = "初級"
        '
        'menu_LV2
        '
        Me.menu_LV2.Index = 3
        Me.menu_LV2.Text = "中級"
        '
        'menu_LV3
        '
        Me.menu_LV3.Index = 4
        Me.menu_LV3.Text = "上級"
        '
        'menu_LVOrg
        '
        Me.menu_LVOrg.Index = 5
        Me.menu_LVOrg.Text = "盤面の変更..."
        '
        'MenuItem15
        '
        Me.MenuItem15.Index = 6
        Me.MenuItem15.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menu_SPTujo, Me.menu_SPTyphoon, Me.menu_SPTatami})
        Me.MenuItem15.Text = "特殊ブロック"
        '
        'menu_SPTujo
        '
        Me.menu_SPTujo.Index = 0
        Me.menu_SPTujo.Text = "通常"
        '
        'menu_SPTyphoon
        '
        Me.menu_SPTyphoon.Index = 1
        Me.menu_SPTyphoon.Text = "タイフーン"
        '
        'menu_SPTatami
        '
        Me.menu_SPTatami.Index = 2
        Me.menu_SPTatami.Text = "畳"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 7
        Me.MenuItem8.Text = "-"
        '
        'menu_useQ
        '
        Me.menu_useQ.Index = 8
        Me.menu_useQ.Text = "？マークを使用"
        '
        'menu_useSound
        '
        Me.menu_useSound.Index = 9
        Me.menu_useSound.Text = "サウンド"
        '
        'MenuItem11
        '
        Me.MenuItem11.Index = 10
        Me.MenuItem11.Text = "-"
        '
        'menu_Hiscore
        '
        Me.menu_Hiscore.Index = 11
        Me.menu_Hiscore.Text = "ハイスコア"
        '
        'menu_hidcoreClear
        '
        Me.menu_hidcoreClear.Index = 12
        Me.menu_hidcoreClear.Text = "ハイスコアをクリア"
        '
        'MenuItem13
        '
        Me.MenuItem13.Index = 13
        Me.MenuItem13.Text = "-"
        '
        'menu_end
        '
        Me.menu_end.Index = 14
        Me.menu_end.Text = "終了"
        '
        'MenuItem17
        '
        Me.MenuItem17.Index = 1
        Me.MenuItem17.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menu_help, Me.MenuItem19, Me.menu_version, Me.menu_regist})
        Me.MenuItem17.Shortcut = System.Windows.Forms.Shortcut.CtrlH
        Me.MenuItem17.Text = "ヘルプ"
        '
        'menu_help
        '
        Me.menu_help.Index = 0
        Me.menu_help.Shortcut = System.Windows.Forms.Shortcut.F1
        Me.menu_help.Text = "操作方法"
        '
        'MenuItem19
        '
        Me.MenuItem19.Index = 1
        Me.MenuItem19.Text = "-"
        '
        'menu_version
        '
        Me.menu_version.Index = 2
        Me.menu_version.Text = "バージョン情報"
        '
        'menu_regist
        '
        Me.menu_regist.Index = 3
        Me.menu_regist.Text = "シェアウェア"
        '
        'pbx_BomNum
        '
        Me.pbx_BomNum.BackColor = System.Drawing.Color.PaleGoldenrod
        Me.pbx_BomNum.Location = New System.Drawing.Point(4, 4)
        Me.pbx_BomNum.Name = "pbx_BomNum"
        Me.pbx_BomNum.Size = New System.Drawing.Size(46, 32)
        Me.pbx_BomNum.TabIndex = 2
        Me.pbx_BomNum.TabStop = False
        '
        'pbx_cont
        '
        Me.pbx_cont.BackColor = System.Drawing.Color.Gray
        Me.pbx_cont.Location = New System.Drawing.Point(102, 4)
        Me.pbx_cont.Name = "pbx_cont"
        Me.pbx_cont.Size = New System.Drawing.Size(36, 34)
        Me.pbx_cont.TabIndex = 3
        Me.pbx_cont.TabStop = False
        '
        'pbx_TimeNum
        '
        Me.pbx_TimeNum.BackColor = System.Drawing.Color.PaleGoldenrod
        Me.pbx_TimeNum.Location = New System.Drawing.Point(189, 4)
        Me.pbx_TimeNum.Name = "pbx_TimeNum"
        Me.pbx_TimeNum.Size = New System.Drawing.Size(46, 32)
        Me.pbx_TimeNum.TabIndex = 4
        Me.pbx_TimeNum.TabStop = False
        '
        'frm_BigMineMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(623, 273)
        Me.Controls.Add(Me.pbx_TimeNum)
        Me.Controls.Add(Me.pbx_cont)
        Me.Controls.Add(Me.pbx_BomNum)
        Me.Controls.Add(Me.pbx_masuContainer)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.Name = "frm_BigMineMain"
        Me.Text = "マインスイーパ 複雑"
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
