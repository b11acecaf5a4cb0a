''' <summary>
''' Runs a minesweeper game on one form whose board mixes single squares with larger rectangular
''' blocks. gameStart builds a grid of MassAddressClass entries in mass_address, merges squares into
''' blocks by random sizes or by the typhoon and tatami piece tables in spMass_obj, creates one
''' MasuClass control per block in pbxs, and scatters bombs over whole blocks. Cell controls raise
''' events into masu_Upped, masu_LRDownd, masu_LRUpped and flug_Made, which reach neighbours through
''' masu_MAWARI and a callback. game_status, is_dead, the timer and the counters are form state
''' shared by all of them. Settings and high scores live in confObj, read on Load and written on
''' Closed.
''' </summary>
Public Class frm_BigMineMain

    ''' <summary>
    ''' Entry point: runs the message loop on a single-threaded apartment thread, as Windows Forms
    ''' requires, until this form closes.
    ''' </summary>
    <STAThread()> _
    Public Shared Sub Main()
        Application.Run(New frm_BigMineMain)
    End Sub

    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化処理を追加します。

    End Sub

#Region "VARIABLES"

    '--- フォーム上に作成されるインスタンス---
    Private pbxs() As MasuClass
    ''' <summary>
    ''' Holds the typhoon_arr and tatamiH_arr piece lists; each entry gives an offset x, y and a
    ''' size h, w that gameStart adds to a random start square.
    ''' </summary>
    Private spMass_obj As New SPMassHaitiClass
    '--- 複数フォーム上で使われるBitmap写し ---
    Private bmp_flag As Bitmap
    Private bmp_question As Bitmap
    Private bmp_bomb As Bitmap
    Private bmp_liquid_num() As Bitmap
    Private bmp_liquid_minus As Bitmap
    ''' <summary>
    ''' Folder of the executable, set in Load; used for the e bitmaps, passed to each MasuClass and
    ''' used for the help file.
    ''' </summary>
    Private path As String
    ''' <summary>
    ''' Face images for pbx_cont: 01 idle, 02 while the mouse is held on it, 03 after a loss, 04
    ''' after a win, as set by the handlers below.
    ''' </summary>
    Private LoadBmpCont01 As Bitmap
    Private LoadBmpCont02 As Bitmap
    Private LoadBmpCont03 As Bitmap
    Private LoadBmpCont04 As Bitmap
    Private rand_obj As Random
    '-------------------------------------------

    'ゲームコントロール
    Private bom_num As Short                     '難易度により決まる爆弾の個数
    ''' <summary>
    ''' 888 only until gameStart sets it to bom_num; each flag lowers it and it may go negative,
    ''' which pbx_BomNum_Paint draws with a minus sign.
    ''' </summary>
    Private bom_leftnum As Short = 888           '残り爆弾数
    ''' <summary>
    ''' Number of blocks, not squares; bomb count, win count and every loop over pbxs use this.
    ''' </summary>
    Private id_count As Short                    '今回のマスのid数
    ''' <summary>
    ''' Counts opened blocks; the game is won when it reaches id_count - bom_num.
    ''' </summary>
    Private OkOpenCount As Short                 '開けたマスの数
    Private massRowCount As Short                '今回の盤面の行数
    Private massColCount As Short                '今回の盤面の列数
    Private is_dead As Short = 0                 '0:生きてる 1:死んで 2:勝ち
    ''' <summary>
    ''' Indexed (row, col) per square. Each square's v_ref_row and v_ref_col point at the top-left
    ''' square of its block, only that anchor square carries the block's v_h and v_w, and v_id is
    ''' the block's index into pbxs.
    ''' </summary>
    Private mass_address(,) As MassAddressClass  '各マス情報
    Private time_s As Single                     '経過秒数
    Private time_i As Short                      '経過秒数(表示用)
    Private game_status As Short = 0             '0:冒頭表示 1:ボード作成中 2,ボード表示(タイム開始前) 3:プレイ中 4:ゲーム終了
    '-------------------------------------------

#End Region


#Region "ゲーム開始座標セット"
    ''' <summary>
    ''' Sets a square preset for levels 1 to 3 (10, 18 or 25 per side); any other value leaves
    ''' massRowCount and massColCount unchanged, which is why gameStart sends level 4 to the custom
    ''' size instead.
    ''' </summary>
    Private Sub LVMaster(ByVal LV As Short)
        If LV = 1 Then
            '初級
            massRowCount = 10 : massColCount = 10
        ElseIf LV = 2 Then
            '中級
            massRowCount = 18 : massColCount = 18
        ElseIf LV = 3 Then
            '上級
            massRowCount = 25 : massColCount = 25
        End If
    End Sub
#End Region

#Region "▼▼フォーム読み込み▼▼"
    ''' <summary>
    ''' Reads saved settings into confObj, mirrors them into the menu checks, loads all bitmaps,
    ''' draws the counter frame and starts the first game. gameStart has to run after the bitmaps
    ''' and rand_obj exist, since it hands bmp_flag, bmp_question and bmp_bomb to each cell and
    ''' draws bombs from rand_obj.
    ''' </summary>
    Private Sub frm_BigMineMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        confObj = New ConfigInfoClass.ConfigInfoData
        Dim nasm As Reflection.Assembly
        Dim confo As New ConfigInfoClass
        ' getInfoData fills the ConfigInfoData passed in; every check below is derived from it,
        ' the level items by LV 1 to 4 and the block mode items by SPBlockFlg 0, 1 or 2.
        confo.getInfoData(confObj)

        'コンフィグ取得後の表示微調整
        If confObj.LV = 1 Then
            menu_LV1.Checked = True
        Else
            menu_LV1.Checked = False
        End If
        If confObj.LV = 2 Then
            menu_LV2.Checked = True
        Else
            menu_LV2.Checked = False
        End If
        If confObj.LV = 3 Then
            menu_LV3.Checked = True
        Else
            menu_LV3.Checked = False
        End If
        If confObj.LV = 4 Then
            menu_LVOrg.Checked = True
        Else
            menu_LVOrg.Checked = False
        End If
        If confObj.useQuestion Then
            menu_useQ.Checked = True
        Else
            menu_useQ.Checked = False
        End If
        If confObj.useSound Then
            menu_useSound.Checked = True
        Else
            menu_useSound.Checked = False
        End If

        '▼ここ怒涛
        If confObj.SPBlockFlg = 0 Then
            menu_SPTujo.Checked = True
        Else
            menu_SPTujo.Checked = False
        End If
        If confObj.SPBlockFlg = 1 Then
            menu_SPTyphoon.Checked = True
        Else
            menu_SPTyphoon.Checked = False
        End If
        If confObj.SPBlockFlg = 2 Then
            menu_SPTatami.Checked = True
        Else
            menu_SPTatami.Checked = False
        End If

        ' path keeps the trailing folder separator, so file names are joined directly onto it.
        path = Application.ExecutablePath.Substring(0, Application.ExecutablePath.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1)
        ' Flag, question and bomb images come from files in an e folder beside the executable;
        ' pure white is made transparent so the cell face shows through when MasuClass draws them.
        bmp_flag = New Bitmap(path & "e/flag.bmp")
        bmp_flag.MakeTransparent(Color.FromArgb(255, 255, 255))
        bmp_question = New Bitmap(path & "e/question.bmp")
        bmp_question.MakeTransparent(Color.FromArgb(255, 255, 255))
        bmp_bomb = New Bitmap(path & "e/bomb.bmp")
        bmp_bomb.MakeTransparent(Color.FromArgb(255, 255, 255))

        nasm = Reflection.Assembly.GetExecutingAssembly() 'アセンブリを取得

        'ボムカウント用bmp_numberの生成
        bmp_liquid_num = New Bitmap(10) {}
        Dim loadstream As System.IO.Stream
        Dim num_ind As Short
        ' Digits 0 to 9 are embedded resources named after the assembly name plus
        ' .liquid_num_N.bmp, so liquid_num_7 lands in bmp_liquid_num(7) and a digit value indexes
        ' its image directly.
        For num_ind = 0 To 9
            loadstream = nasm.GetManifestResourceStream(nasm.GetName().Name + ".liquid_num_" & num_ind & ".bmp") 'リソース名からストリームを取得
            bmp_liquid_num(num_ind) = New Bitmap(loadstream)
            loadstream.Close()
        Next
        'bmp_minus
        loadstream = nasm.GetManifestResourceStream(nasm.GetName().Name + ".liquid_num_m1.bmp") 'リソース名からストリームを取得
        bmp_liquid_minus = New Bitmap(loadstream)
        loadstream.Close()

        'カウンター枠の作成
        Dim lq_width As Short = 54 '横幅
        Dim lq_height As Short = 34 '縦幅
        ' Both counter boxes are 54 by 34 pixels, room for three 14 by 24 digits at x 5, 20 and 35
        ' with a 5 pixel margin, as drawn in the Paint handlers.
        pbx_BomNum.Height = lq_height : pbx_BomNum.Width = lq_width
        pbx_TimeNum.Height = lq_height : pbx_TimeNum.Width = lq_width
        Dim bmp_liquid_main As New Bitmap(lq_width, lq_height, Imaging.PixelFormat.Format32bppArgb)
        loadstream = nasm.GetManifestResourceStream(nasm.GetName().Name + ".liquid_num_frame.bmp") 'リソース名からストリームを取得
        Dim bmp_liquid_frame_orgin As New Bitmap(loadstream)
        loadstream.Close()
        Dim Lx As Short, Ly As Short
        ' Builds the counter background as a nine-part stretch of a small frame image: the 4 by 4
        ' corners are copied as they are, edges repeat source column or row 5, and the inside is
        ' filled with source pixel (5, 5). For right and bottom parts the source index is 15 +
        ' position - (size - 1), so with lq_width 54 the columns 50 to 53 read source columns 12
        ' to 15; the frame image therefore needs at least 16 pixels per side.
        For Lx = 0 To 3 '左上
            For Ly = 0 To 3
                bmp_liquid_main.SetPixel(Lx, Ly, bmp_liquid_frame_orgin.GetPixel(Lx, Ly))
            Next
        Next
        For Lx = 4 To lq_width - 5 '上
            For Ly = 0 To 3
                bmp_liquid_main.SetPixel(Lx, Ly, bmp_liquid_frame_orgin.GetPixel(5, Ly))
            Next
        Next
        For Lx = lq_width - 4 To lq_width - 1 '右上
            For Ly = 0 To 3
                bmp_liquid_main.SetPixel(Lx, Ly, bmp_liquid_frame_orgin.GetPixel(15 + Lx - (lq_width - 1), Ly))
            Next
        Next
        For Lx = 0 To 3 '左
            For Ly = 4 To lq_height - 5
                bmp_liquid_main.SetPixel(Lx, Ly, bmp_liquid_frame_orgin.GetPixel(Lx, 5))
            Next
        Next
        For Lx = 4 To lq_width - 5 '中
            For Ly = 4 To lq_height - 5
                bmp_liquid_main.SetPixel(Lx, Ly, bmp_liquid_frame_orgin.GetPixel(5, 5))
            Next
        Next
        For Lx = lq_width - 4 To lq_width - 1 '右
            For Ly = 4 To lq_height - 5
                bmp_liquid_main.SetPixel(Lx, Ly, bmp_liquid_frame_orgin.GetPixel(15 + Lx - (lq_width - 1), 5))
            Next
        Next
        For Lx = 0 To 3 '左下
            For Ly = lq_height - 4 To lq_height - 1
                bmp_liquid_main.SetPixel(Lx, Ly, bmp_liquid_frame_orgin.GetPixel(Lx, 15 + Ly - (lq_height - 1)))
            Next
        Next
        For Lx = 4 To lq_width - 5 '下
            For Ly = lq_height - 4 To lq_height - 1
                bmp_liquid_main.SetPixel(Lx, Ly, bmp_liquid_frame_orgin.GetPixel(5, 15 + Ly - (lq_height - 1)))
            Next
        Next
        For Lx = lq_width - 4 To lq_width - 1 '右下
            For Ly = lq_height - 4 To lq_height - 1
                bmp_liquid_main.SetPixel(Lx, Ly, bmp_liquid_frame_orgin.GetPixel(15 + Lx - (lq_width - 1), 15 + Ly - (lq_height - 1)))
            Next
        Next
        ' One bitmap is the background of both counters; digits are not drawn into it but painted
        ' over it in each box's Paint handler, so it never changes.
        pbx_BomNum.Image = bmp_liquid_main
        pbx_TimeNum.Image = bmp_liquid_main

        loadstream = nasm.GetManifestResourceStream(nasm.GetName().Name + ".cont01.bmp") 'リソース名からストリームを取得
        LoadBmpCont01 = New Bitmap(loadstream)
        loadstream.Close()
        loadstream = nasm.GetManifestResourceStream(nasm.GetName().Name + ".cont02.bmp") 'リソース名からストリームを取得
        LoadBmpCont02 = New Bitmap(loadstream)
        loadstream.Close()
        loadstream = nasm.GetManifestResourceStream(nasm.GetName().Name + ".cont03.bmp") 'リソース名からストリームを取得
        LoadBmpCont03 = New Bitmap(loadstream)
        loadstream.Close()
        loadstream = nasm.GetManifestResourceStream(nasm.GetName().Name + ".cont04.bmp") 'リソース名からストリームを取得
        LoadBmpCont04 = New Bitmap(loadstream)
        loadstream.Close()

        '初期ゲーム開始処理
        rand_obj = New Random(DateTime.Now.Ticks.GetHashCode)
        ' rand_obj, seeded from the hash of the current tick count, feeds both the board built
        ' here and the registration prompt check below.
        gameStart()

        ' The registration dialog may appear only when the stored key differs from the registered
        ' value and at least one of the nine tables has a fifth-place time other than 999.9.
        ' Next(0, 9) returns 0 to 8, so >= 7 passes for 7 or 8, two chances in nine per start.
        ' AndAlso skips the random draw unless the left side holds.
        If confObj.shareWareKey <> "ThankYouForPaying" And (confObj.hi_scores_LV1(4) <> 999.9 Or confObj.hi_scores_LV2(4) <> 999.9 Or confObj.hi_scores_LV3(4) <> 999.9 Or confObj.hi_scores_LV1tt(4) <> 999.9 Or confObj.hi_scores_LV2tt(4) <> 999.9 Or confObj.hi_scores_LV3tt(4) <> 999.9 Or confObj.hi_scores_LV1ty(4) <> 999.9 Or confObj.hi_scores_LV2ty(4) <> 999.9 Or confObj.hi_scores_LV3ty(4) <> 999.9) AndAlso rand_obj.Next(0, 9) >= 7 Then
            Dim fsw As frm_shareware = New frm_shareware()
            fsw.ShowDialog()
            If fsw.passOk = True Then
                confObj.shareWareKey = "ThankYouForPaying"
            End If
        End If
        ' Hides the registration menu whenever the key matches, whether it was loaded or just
        ' accepted in the dialog above.
        If confObj.shareWareKey = "ThankYouForPaying" Then
            menu_regist.Visible = False
        End If
    End Sub
#End Region

#Region "ゲームスタートボタン"
    ''' <summary>
    ''' Tears down any current board and builds a new one: sizes the frame and window, lays out
    ''' merged blocks on mass_address, creates a MasuClass per block and places bombs. game_status
    ''' is 1 while this runs, and the guard on 1 stops a re-entrant call from building over a
    ''' half-made board. It ends in status 2, so the timer waits for the first mouse-up on a cell.
    ''' </summary>
    Private Sub gameStart()
        If game_status = 1 Then Exit Sub
        ' From status 0, the first call from Load, there is no old board, so teardown runs only
        ' for status 2 and above.
        If game_status >= 2 Then
            game_status = 1
            Dim masu_ind As Short
            For masu_ind = 0 To id_count - 1
                ' Handlers are removed from the old cells, and the cells disposed, before the container
                ' is cleared. This stops old cells from calling into the new board's state.
                RemoveHandler pbxs(masu_ind).masu_MouseUpped, AddressOf masu_Upped
                RemoveHandler pbxs(masu_ind).masu_FlugMade, AddressOf flug_Made
                RemoveHandler pbxs(masu_ind).masu_MouseLRDownd, AddressOf masu_LRDownd
                RemoveHandler pbxs(masu_ind).masu_MouseLRUpped, AddressOf masu_LRUpped
                pbxs(masu_ind).Dispose()
            Next
            Me.pbx_masuContainer.Controls.Clear()
        End If

        'ゲーム開始
        Timer1.Enabled = False : game_status = 1
        is_dead = 0 : OkOpenCount = 0 : time_s = 0 : time_i = 0
        '--- 難易度により，盤面を決定 ---
        If confObj.LV <= 3 Then
            ' Levels 1 to 3 use the presets; level 4 takes orgTate as rows and orgYoko as columns.
            Me.LVMaster(confObj.LV)
        Else
            Me.massRowCount = confObj.orgTate
            Me.massColCount = confObj.orgYoko
        End If
        Dim row_num As Short = massRowCount, col_num As Short = massColCount
        Me.setup_mainFrame(row_num, col_num)
        Dim main_top As Integer, main_left As Integer
        ' The form is hidden while its size and position change, then shown again, so the resize
        ' and move are not seen step by step.
        Me.Visible = False
        '-- 座標決定 --
        Me.Height = Me.pbx_masuContainer.Height + SystemInformation.CaptionHeight + 72
        Me.Width = Me.pbx_masuContainer.Width + 13
        main_top = (Screen.PrimaryScreen.WorkingArea.Height - Me.Height) \ 2
        If main_top < 0 Then main_top = 0
        Me.Top = main_top
        main_left = (Screen.PrimaryScreen.WorkingArea.Width - Me.Width) \ 2
        If main_left < 0 Then main_left = 0
        Me.Left = main_left
        '-------------
        Me.Visible = True
        'スマイルマーク
        pbx_cont.Image = Me.LoadBmpCont01
        ' The face is centred, but if that would bring it within 3 pixels of the bomb counter it
        ' sits 3 pixels right of the counter; the timer likewise goes 9 pixels from the right edge
        ' unless that would touch the face. On narrow boards the three boxes are thus packed left
        ' to right instead of overlapping.
        If (Me.Width - 5 - Me.pbx_cont.Width) \ 2 > Me.pbx_BomNum.Width + Me.pbx_BomNum.Left + 3 Then
            Me.pbx_cont.Left = (Me.Width - 5 - Me.pbx_cont.Width) \ 2
        Else
            Me.pbx_cont.Left = Me.pbx_BomNum.Width + Me.pbx_BomNum.Left + 3
        End If
        'タイマー
        If Me.Width - Me.pbx_TimeNum.Width - 9 > Me.pbx_cont.Width + Me.pbx_cont.Left + 3 Then
            Me.pbx_TimeNum.Left = Me.Width - Me.pbx_TimeNum.Width - 9
        Else
            Me.pbx_TimeNum.Left = Me.pbx_cont.Width + Me.pbx_cont.Left + 3
        End If
        '----------------
        'マスのアドレス整理
        ReDim mass_address(row_num, col_num)
        Dim col_ind As Integer, row_ind As Integer
        ' Every square starts as its own 1 by 1 block: it points to itself and has height and
        ' width 1. The merge loop below uses exactly this state to tell free squares from claimed
        ' ones.
        For row_ind = 0 To row_num - 1
            For col_ind = 0 To col_num - 1
                mass_address(row_ind, col_ind) = New MassAddressClass
                mass_address(row_ind, col_ind).v_ref_row = CShort(row_ind)
                mass_address(row_ind, col_ind).v_ref_col = CShort(col_ind)
                mass_address(row_ind, col_ind).v_h = 1
                mass_address(row_ind, col_ind).v_w = 1
            Next
        Next

        ' 0 while placing random blocks, 1 while feeding a typhoon pattern, 2 for a tatami pattern
        ' as stored, 3 for the same pattern transposed.
        Dim cpst_flg As Short = 0           'パターン
        Dim arr_num As Short = 0            'arrの出力番号
        ' Number of entries of the current pattern to feed; it starts at 0, so the first pass
        ' always takes the Else branch.
        Dim arr_num_hint As Short
        Dim repeat_ind As Integer
        Dim tmp_SPMassClass As SPMassHaitiClass.SPMassClass
        Dim tmp_h As Short, tmp_w As Short, tmp_x As Short, tmp_y As Short
        '複雑タイフーン用
        Dim il_kakuritu As Short, kaishiY As Short, kaishiX As Short
        '複雑畳用
        Dim il_kakuritu03 As Short
        '複雑化タイム
        Dim rs As Short
        ' Runs 501 + 10 * (rows + columns) placement attempts, e.g. 701 for a 10 by 10 board. Each
        ' attempt yields at most one candidate block; candidates that leave the board or overlap a
        ' claimed square are dropped, so the number of merged blocks varies from game to game.
        For repeat_ind = 0 To 500 + row_num * 10 + col_num * 10
            ' While a pattern is in progress each pass takes its next entry and shifts it by the
            ' start square kaishiX, kaishiY; the typhoon and tatami branches differ only in the
            ' table they read.
            If arr_num < arr_num_hint And cpst_flg = 1 Then
                tmp_SPMassClass = CType(spMass_obj.typhoon_arr(arr_num), SPMassHaitiClass.SPMassClass)
                tmp_h = tmp_SPMassClass.h : tmp_w = tmp_SPMassClass.w
                tmp_x = tmp_SPMassClass.x + kaishiX
                tmp_y = tmp_SPMassClass.y + kaishiY
                arr_num += 1
            ElseIf arr_num < arr_num_hint And cpst_flg = 2 Then
                tmp_SPMassClass = CType(spMass_obj.tatamiH_arr(arr_num), SPMassHaitiClass.SPMassClass)
                tmp_h = tmp_SPMassClass.h : tmp_w = tmp_SPMassClass.w
                tmp_x = tmp_SPMassClass.x + kaishiX
                tmp_y = tmp_SPMassClass.y + kaishiY
                arr_num += 1
            ElseIf arr_num < arr_num_hint And cpst_flg = 3 Then
                ' Transposed tatami: height and width swap and so do the x and y offsets, so one
                ' table also yields the layout mirrored across its diagonal.
                tmp_SPMassClass = CType(spMass_obj.tatamiH_arr(arr_num), SPMassHaitiClass.SPMassClass)
                tmp_h = tmp_SPMassClass.w : tmp_w = tmp_SPMassClass.h
                tmp_x = tmp_SPMassClass.y + kaishiX
                tmp_y = tmp_SPMassClass.x + kaishiY
                arr_num += 1
            Else
                ' Typhoon mode: 90 in 100 passes do nothing. Otherwise a start square is drawn,
                ' and a pattern begins only if that square is still an unclaimed single square.
                ' Its length is weighted: 40% take 4 pieces, 30% 12, 15% 24, 10% 40 and 5% 60. The
                ' pass that begins a pattern places nothing; its pieces come on the following
                ' passes.
                If confObj.SPBlockFlg = 1 Then
                    '複雑タイフーン
                    If rand_obj.Next(0, 100) < 90 Then GoTo to_to_next
                    kaishiX = rand_obj.Next(0, col_num - 1)
                    kaishiY = rand_obj.Next(0, row_num - 1)
                    If mass_address(kaishiY, kaishiX).v_ref_row = kaishiY And mass_address(kaishiY, kaishiX).v_ref_col = kaishiX And _
                       mass_address(kaishiY, kaishiX).v_h <= 1 And mass_address(kaishiY, kaishiX).v_w <= 1 Then
                        cpst_flg = 1
                        il_kakuritu = rand_obj.Next(0, 1000)
                        If il_kakuritu < 400 Then
                            arr_num_hint = 4
                        ElseIf il_kakuritu < 700 Then
                            arr_num_hint = 12
                        ElseIf il_kakuritu < 850 Then
                            arr_num_hint = 24
                        ElseIf il_kakuritu < 950 Then
                            arr_num_hint = 40
                        Else
                            arr_num_hint = 60
                        End If
                        arr_num = 0
                    End If
                    GoTo to_to_next
                ElseIf confObj.SPBlockFlg = 2 Then
                    '複雑畳
                    If rand_obj.Next(0, 100) < 90 Then GoTo to_to_next
                    kaishiX = rand_obj.Next(0, col_num - 1)
                    kaishiY = rand_obj.Next(0, row_num - 1)
                    If mass_address(kaishiY, kaishiX).v_ref_row = kaishiY And mass_address(kaishiY, kaishiX).v_ref_col = kaishiX And _
                       mass_address(kaishiY, kaishiX).v_h <= 1 And mass_address(kaishiY, kaishiX).v_w <= 1 Then
                        ' Next(1, 100) gives 1 to 99, so 51 to 99 (49 of 99) choose the stored
                        ' orientation and the rest the transposed one.
                        If rand_obj.Next(1, 100) > 50 Then
                            cpst_flg = 2
                        Else
                            cpst_flg = 3
                        End If
                        ' Length weights in thousandths: 100 for 3 pieces, 50 for 4, 100 each for
                        ' 6, 8, 15, 18, 21, 28 and 32, and 50 each for 10, 12 and 24.
                        il_kakuritu03 = rand_obj.Next(0, 1000)
                        If il_kakuritu03 < 100 Then
                            arr_num_hint = 3
                        ElseIf il_kakuritu03 < 150 Then
                            arr_num_hint = 4
                        ElseIf il_kakuritu03 < 250 Then
                            arr_num_hint = 6
                        ElseIf il_kakuritu03 < 350 Then
                            arr_num_hint = 8
                        ElseIf il_kakuritu03 < 400 Then
                            arr_num_hint = 10
                        ElseIf il_kakuritu03 < 450 Then
                            arr_num_hint = 12
                        ElseIf il_kakuritu03 < 550 Then
                            arr_num_hint = 15
                        ElseIf il_kakuritu03 < 650 Then
                            arr_num_hint = 18
                        ElseIf il_kakuritu03 < 750 Then
                            arr_num_hint = 21
                        ElseIf il_kakuritu03 < 800 Then
                            arr_num_hint = 24
                        ElseIf il_kakuritu03 < 900 Then
                            arr_num_hint = 28
                        Else
                            arr_num_hint = 32
                        End If
                        arr_num = 0
                    End If
                    GoTo to_to_next
                Else
                    ' Normal mode draws height and width independently: 1 at 40%, 2 at 30%, 3 at
                    ' 10%, 4 and 5 at 5% each, 6 at 4%, 7 and 8 at 3% each. A side longer than
                    ' half the board falls back to 2, so on a 10 by 10 board a drawn 6 becomes 2.
                    rs = rand_obj.Next(0, 1000)
                    If rs < 400 Then
                        tmp_h = 1
                    ElseIf rs < 700 Then
                        tmp_h = 2
                    ElseIf rs < 800 Then
                        tmp_h = 3
                    ElseIf rs < 850 Then
                        tmp_h = 4
                    ElseIf rs < 900 Then
                        tmp_h = 5
                    ElseIf rs < 940 Then
                        tmp_h = 6
                    ElseIf rs < 970 Then
                        tmp_h = 7
                    Else
                        tmp_h = 8
                    End If
                    If tmp_h > row_num / 2 Then tmp_h = 2
                    rs = rand_obj.Next(0, 1000)
                    If rs < 400 Then
                        tmp_w = 1
                    ElseIf rs < 700 Then
                        tmp_w = 2
                    ElseIf rs < 800 Then
                        tmp_w = 3
                    ElseIf rs < 850 Then
                        tmp_w = 4
                    ElseIf rs < 900 Then
                        tmp_w = 5
                    ElseIf rs < 940 Then
                        tmp_w = 6
                    ElseIf rs < 970 Then
                        tmp_w = 7
                    Else
                        tmp_w = 8
                    End If
                    If tmp_w > col_num / 2 Then tmp_w = 2
                    tmp_x = rand_obj.Next(0, col_num - 1)
                    tmp_y = rand_obj.Next(0, row_num - 1)
                End If
            End If
            ' A candidate must start on the board and end inside it; with x 8 and width 3 on 10
            ' columns the last column would be 10, so it is dropped.
            If tmp_x >= 0 And tmp_x <= col_num - 1 And tmp_y >= 0 And tmp_y <= row_num - 1 Then
                If tmp_x + tmp_w - 1 < col_num And tmp_y + tmp_h - 1 < row_num Then
                    '出力予定マスが空っぽかチェック
                    For row_ind = tmp_y To tmp_y + tmp_h - 1
                        For col_ind = tmp_x To tmp_x + tmp_w - 1
                            ' A square is free only while it points to itself and has size 1; a
                            ' single claimed square rejects the whole candidate, and GoTo moves on
                            ' to the next attempt.
                            If mass_address(row_ind, col_ind).v_ref_row <> row_ind Or mass_address(row_ind, col_ind).v_ref_col <> col_ind Then GoTo to_to_next
                            If mass_address(row_ind, col_ind).v_h > 1 Or mass_address(row_ind, col_ind).v_w > 1 Then GoTo to_to_next
                        Next
                    Next
                    '出力実行
                    If tmp_w + tmp_h <> 2 Then
                        ' Width plus height of 2 means 1 by 1, which already matches the initial
                        ' state, so only larger blocks are written: the anchor gets the size and
                        ' every covered square, anchor included, points to the anchor.
                        mass_address(tmp_y, tmp_x).v_h = tmp_h : mass_address(tmp_y, tmp_x).v_w = tmp_w
                        For row_ind = tmp_y To tmp_y + tmp_h - 1
                            For col_ind = tmp_x To tmp_x + tmp_w - 1
                                mass_address(row_ind, col_ind).v_ref_row = tmp_y : mass_address(row_ind, col_ind).v_ref_col = tmp_x
                            Next
                        Next
                    End If
                End If
            End If
to_to_next:
        Next

        'マス生成
        Dim id As Integer = 0
        ' The container stays hidden while the controls are added and is shown after the last one.
        Me.pbx_masuContainer.Visible = False
        For row_ind = 0 To row_num - 1
            For col_ind = 0 To col_num - 1
                ' Only anchor squares create a control, placed at 16 pixels per square plus the 3
                ' pixel frame margin; init receives the block's height and width in squares.
                If mass_address(row_ind, col_ind).v_ref_row = row_ind And mass_address(row_ind, col_ind).v_ref_col = col_ind Then
                    ReDim Preserve pbxs(id + 1)
                    pbxs(id) = New MasuClass
                    pbxs(id).init(mass_address(row_ind, col_ind).v_h, mass_address(row_ind, col_ind).v_w, Me.bmp_flag, Me.bmp_question, Me.bmp_bomb, CShort(id), path)
                    pbxs(id).Top = row_ind * 16 + 3
                    pbxs(id).Left = col_ind * 16 + 3
                    pbxs(id).v_addressY = row_ind : pbxs(id).v_addressX = col_ind
                    Me.pbx_masuContainer.Controls.Add(Me.pbxs(id))

                    ' Each handler added here is removed by the teardown at the top of gameStart
                    ' before the control is disposed.
                    AddHandler pbxs(id).masu_MouseUpped, AddressOf Me.masu_Upped
                    AddHandler pbxs(id).masu_FlugMade, AddressOf Me.flug_Made
                    AddHandler pbxs(id).masu_MouseLRDownd, AddressOf Me.masu_LRDownd
                    AddHandler pbxs(id).masu_MouseLRUpped, AddressOf Me.masu_LRUpped

                    'マスとidの紐付け
                    For rs = 0 To mass_address(row_ind, col_ind).v_h - 1
                        ' rs and il_kakuritu are reused as row and column offsets; every square of
                        ' the block gets the block id, so any square reached by masu_MAWARI maps
                        ' back to the whole block.
                        For il_kakuritu = 0 To mass_address(row_ind, col_ind).v_w - 1
                            mass_address(row_ind + rs, col_ind + il_kakuritu).v_id = CShort(id)
                        Next
                    Next
                    id += 1
                End If
            Next
        Next
        Me.pbx_masuContainer.Visible = True
        '------------------
        id_count = CShort(id)

        ' Custom games use the chosen bomb count but no more than half the blocks; presets get one
        ' bomb per five blocks rounded down, e.g. 73 blocks give 14 bombs. Bombs are per block, so
        ' a large block holds at most one.
        If confObj.LV = 4 Then
            bom_num = confObj.orgBombNum
            If bom_num > id_count \ 2 Then bom_num = id_count \ 2
        Else
            bom_num = CShort(id_count \ 5)
        End If
        Dim rand_id As Short
        row_ind = 0
        ' Draws block ids until bom_num distinct ones are bombs; a repeat is simply drawn again.
        ' row_ind is reused as the count placed.
        While row_ind < Me.bom_num
            rand_id = CShort(rand_obj.Next(0, id_count))
            If pbxs(rand_id).v_is_bomb = False Then
                pbxs(rand_id).v_is_bomb = True
                row_ind += 1
            End If
        End While
        ' The remaining count starts at the bomb total and the counter is redrawn at once.
        Me.bom_leftnum = Me.bom_num
        Me.pbx_BomNum.Invalidate()

        ' Status 2: board ready, timer still off until the first cell mouse-up.
        Me.game_status = 2
        ssndObj.SoundReset() '---サウンド用フラグリセット

    End Sub
#End Region

#Region "マスクリックイベント"
    ''' <summary>
    ''' Handles a mouse-up on block masu_id and is also called back by masu_Upped_SUB2 when a zero
    ''' or a chord opens neighbours. It starts the timer on the first call after a new board,
    ''' ignores blocks whose view code is not openable, ends the game on a bomb, and otherwise opens
    ''' and counts the block, and on the last safe block stops the game and records a high score.
    ''' </summary>
    Private Sub masu_Upped(ByVal masu_id As Short)
        Dim stg_mark As Short = pbxs(masu_id).v_now_masu_view
        ' The timer starts on the first mouse-up of a game even if that block turns out not to be
        ' openable.
        If game_status = 2 Then
            'gamestart
            game_status = 3 : Me.Timer1.Enabled = True
        End If
        ' Only view codes -1, -3, -4, -6, -7 and -9 can be opened, the same set masu_Upped_SUB2
        ' checks; any other code, such as -2 on a flagged block, ends here with no effect.
        If stg_mark <> -1 And _
           stg_mark <> -3 And _
           stg_mark <> -4 And _
           stg_mark <> -6 And _
           stg_mark <> -7 And _
           stg_mark <> -9 Then Exit Sub
        If pbxs(masu_id).v_is_bomb = True Then
            ' Loss: the clicked block shows -11, every block is locked through v_isEnd, flags on
            ' non-bomb blocks switch to -13 and unflagged bombs still in -1 or -3 show -12.
            game_status = 4 : Me.Timer1.Enabled = False

            pbxs(masu_id).s_miru(-11)
            ssndObj.SoundBomb()
            Dim masu_ind As Short
            For masu_ind = 0 To id_count - 1
                pbxs(masu_ind).v_isEnd = True
                If pbxs(masu_ind).v_now_masu_view = -2 And pbxs(masu_ind).v_is_bomb = False Then
                    '・ハタ地雷ではない場所のはたの上げ処理
                    pbxs(masu_ind).s_miru(-13)
                ElseIf (pbxs(masu_ind).v_now_masu_view = -1 Or pbxs(masu_ind).v_now_masu_view = -3) And pbxs(masu_ind).v_is_bomb = True Then
                    '・ハタ地雷の上げ処理もしくは地雷処理
                    pbxs(masu_ind).s_miru(-12)
                End If
            Next
            is_dead = 1 : pbx_cont.Image = LoadBmpCont03
        Else
            'そうでなかったら
            '周りを見る
            Dim ary As New ArrayList()
            ' Counts distinct bomb blocks in the ring; a large neighbour touches several ring
            ' squares, so masu_Upped_SUB1 adds each id once. The count goes to s_miru as the shown
            ' number.
            masu_MAWARI(masu_id, ary, AddressOf masu_Upped_SUB1)
            pbxs(masu_id).s_miru(ary.Count)
            If ary.Count = 0 Then
                ' While soundSingleOn is set, the zero-open sound is skipped by the nested
                ' openings that the cascade below sets off. Only the opening that set it clears it.
                Dim is_soundFirst As Boolean = Not soundSingleOn
                If soundSingleOn = False Then
                    ssndObj.SoundZeroOpen()
                    soundSingleOn = True
                End If
                ' A zero opens every openable neighbour through masu_Upped_SUB2, which calls
                ' masu_Upped again; those calls cascade further, so an empty area opens as a chain
                ' of nested calls.
                Me.masu_MAWARI(masu_id, Nothing, AddressOf masu_Upped_SUB2)
                If is_soundFirst Then soundSingleOn = False
            End If
            ' Each nested call counts only its own block, so the total stays equal to the number
            ' of opened blocks.
            Me.OkOpenCount += 1
            'ゲームクリア
            If Me.OkOpenCount = id_count - bom_num Then
                game_status = 4 : Me.Timer1.Enabled = False
                Dim masu_ind As Short
                For masu_ind = 0 To id_count - 1
                    pbxs(masu_ind).v_isEnd = True
                Next
                is_dead = 2
                ' Level 1 plays SoundClear1; every other level, custom included, plays
                ' SoundClear2.
                If confObj.LV = 1 Then
                    ssndObj.SoundClear1()
                Else
                    ssndObj.SoundClear2()
                End If
                pbx_cont.Image = LoadBmpCont04
                'ハイスコア
                If confObj.LV = 4 Then Exit Sub
                Dim hi_scores As ArrayList
                Dim hi_scores_name As ArrayList
                If confObj.SPBlockFlg = 0 Then
                    If confObj.LV = 1 Then
                        hi_scores = confObj.hi_scores_LV1
                        hi_scores_name = confObj.hi_scores_name_LV1
                    ElseIf confObj.LV = 2 Then
                        hi_scores = confObj.hi_scores_LV2
                        hi_scores_name = confObj.hi_scores_name_LV2
                    ElseIf confObj.LV = 3 Then
                        hi_scores = confObj.hi_scores_LV3
                        hi_scores_name = confObj.hi_scores_name_LV3
                    End If
                ElseIf confObj.SPBlockFlg = 1 Then
                    If confObj.LV = 1 Then
                        hi_scores = confObj.hi_scores_LV1ty
                        hi_scores_name = confObj.hi_scores_name_LV1ty
                    ElseIf confObj.LV = 2 Then
                        hi_scores = confObj.hi_scores_LV2ty
                        hi_scores_name = confObj.hi_scores_name_LV2ty
                    ElseIf confObj.LV = 3 Then
                        hi_scores = confObj.hi_scores_LV3ty
                        hi_scores_name = confObj.hi_scores_name_LV3ty
                    End If
                ElseIf confObj.SPBlockFlg = 2 Then
                    If confObj.LV = 1 Then
                        hi_scores = confObj.hi_scores_LV1tt
                        hi_scores_name = confObj.hi_scores_name_LV1tt
                    ElseIf confObj.LV = 2 Then
                        hi_scores = confObj.hi_scores_LV2tt
                        hi_scores_name = confObj.hi_scores_name_LV2tt
                    ElseIf confObj.LV = 3 Then
                        hi_scores = confObj.hi_scores_LV3tt
                        hi_scores_name = confObj.hi_scores_name_LV3tt
                    End If
                End If

                Dim lp_index As Short
                ' Inserts time_s into the five sorted times: the first slot with a larger time
                ' takes it, lower entries shift down and the fifth drops off. For 10, 20, 30, 40,
                ' 50 and time_s 25 the slot is 2, giving 10, 20, 25, 30, 40 with an empty name in
                ' slot 2. A tie does not displace an earlier time. With no slot taken the loop
                ' ends with lp_index 5.
                For lp_index = 0 To 4
                    If time_s < hi_scores.Item(lp_index) Then
                        Dim lp_ind2 As Short
                        For lp_ind2 = 4 To lp_index + 1 Step -1
                            hi_scores.Item(lp_ind2) = hi_scores.Item(lp_ind2 - 1)
                            hi_scores_name.Item(lp_ind2) = hi_scores_name.Item(lp_ind2 - 1)
                        Next
                        hi_scores.Item(lp_index) = time_s
                        hi_scores_name.Item(lp_index) = ""
                        Exit For
                    End If
                Next
                ' The rank label uses the full-width digit of the 1-based rank; the name typed in
                ' the dialog replaces the empty placeholder.
                If lp_index < 5 Then
                    Dim frmkey As frm_hiscoreInput = New frm_hiscoreInput
                    frmkey.lbl_NUM.Text = StrConv(CStr(lp_index + 1), VbStrConv.Wide) & "位ランクイン"
                    frmkey.lbl_score.Text = "記録：" & Format(time_s, "0.0") & "秒"
                    frmkey.ShowDialog()
                    hi_scores_name.Item(lp_index) = frmkey.txt_name.Text
                End If

                ' Writes the lists back to the same confObj fields they were taken from, then
                ' shows the table with the new entry.
                If confObj.SPBlockFlg = 0 Then
                    If confObj.LV = 1 Then
                        confObj.hi_scores_LV1 = hi_scores
                        confObj.hi_scores_name_LV1 = hi_scores_name
                    ElseIf confObj.LV = 2 Then
                        confObj.hi_scores_LV2 = hi_scores
                        confObj.hi_scores_name_LV2 = hi_scores_name
                    ElseIf confObj.LV = 3 Then
                        confObj.hi_scores_LV3 = hi_scores
                        confObj.hi_scores_name_LV3 = hi_scores_name
                    End If
                ElseIf confObj.SPBlockFlg = 1 Then
                    If confObj.LV = 1 Then
                        confObj.hi_scores_LV1ty = hi_scores
                        confObj.hi_scores_name_LV1ty = hi_scores_name
                    ElseIf confObj.LV = 2 Then
                        confObj.hi_scores_LV2ty = hi_scores
                        confObj.hi_scores_name_LV2ty = hi_scores_name
                    ElseIf confObj.LV = 3 Then
                        confObj.hi_scores_LV3ty = hi_scores
                        confObj.hi_scores_name_LV3ty = hi_scores_name
                    End If
                ElseIf confObj.SPBlockFlg = 2 Then
                    If confObj.LV = 1 Then
                        confObj.hi_scores_LV1tt = hi_scores
                        confObj.hi_scores_name_LV1tt = hi_scores_name
                    ElseIf confObj.LV = 2 Then
                        confObj.hi_scores_LV2tt = hi_scores
                        confObj.hi_scores_name_LV2tt = hi_scores_name
                    ElseIf confObj.LV = 3 Then
                        confObj.hi_scores_LV3tt = hi_scores
                        confObj.hi_scores_name_LV3tt = hi_scores_name
                    End If
                End If
                Me.showHiScore()
            End If
        End If
    End Sub
#End Region

#Region "ハイスコアをみる"
    ''' <summary>
    ''' Shows the five best times and names for the current level and block mode in frm_HiScore.
    ''' Level 4 returns before the form is made; for levels 1 to 3 the dialog is shown, and the form
    ''' is disposed afterwards.
    ''' </summary>
    Private Sub showHiScore()
        If confObj.LV = 4 Then Exit Sub
        Dim hi_scores As ArrayList
        Dim hi_scores_name As ArrayList
        Dim frmhi As New frm_HiScore
        If confObj.SPBlockFlg = 0 Then
            If confObj.LV = 1 Then
                frmhi.lbl_LV.Text = "初級"
                hi_scores = confObj.hi_scores_LV1
                hi_scores_name = confObj.hi_scores_name_LV1
            ElseIf confObj.LV = 2 Then
                frmhi.lbl_LV.Text = "中級"
                hi_scores = confObj.hi_scores_LV2
                hi_scores_name = confObj.hi_scores_name_LV2
            ElseIf confObj.LV = 3 Then
                frmhi.lbl_LV.Text = "上級"
                hi_scores = confObj.hi_scores_LV3
                hi_scores_name = confObj.hi_scores_name_LV3
            End If
        ElseIf confObj.SPBlockFlg = 1 Then
            If confObj.LV = 1 Then
                frmhi.lbl_LV.Text = "初級(タイフーン)"
                hi_scores = confObj.hi_scores_LV1ty
                hi_scores_name = confObj.hi_scores_name_LV1ty
            ElseIf confObj.LV = 2 Then
                frmhi.lbl_LV.Text = "中級(タイフーン)"
                hi_scores = confObj.hi_scores_LV2ty
                hi_scores_name = confObj.hi_scores_name_LV2ty
            ElseIf confObj.LV = 3 Then
                frmhi.lbl_LV.Text = "上級(タイフーン)"
                hi_scores = confObj.hi_scores_LV3ty
                hi_scores_name = confObj.hi_scores_name_LV3ty
            End If
        ElseIf confObj.SPBlockFlg = 2 Then
            If confObj.LV = 1 Then
                frmhi.lbl_LV.Text = "初級(畳)"
                hi_scores = confObj.hi_scores_LV1tt
                hi_scores_name = confObj.hi_scores_name_LV1tt
            ElseIf confObj.LV = 2 Then
                frmhi.lbl_LV.Text = "中級(畳)"
                hi_scores = confObj.hi_scores_LV2tt
                hi_scores_name = confObj.hi_scores_name_LV2tt
            ElseIf confObj.LV = 3 Then
                frmhi.lbl_LV.Text = "上級(畳)"
                hi_scores = confObj.hi_scores_LV3tt
                hi_scores_name = confObj.hi_scores_name_LV3tt
            End If
        End If
        '複雑化タイムでない場合
        If confObj.LV = 1 Or confObj.LV = 2 Or confObj.LV = 3 Then
            ' Times show one decimal, e.g. 25.04 displays as 25.0.
            frmhi.lbl_score01.Text = Format(hi_scores.Item(0), "0.0")
            frmhi.lbl_score02.Text = Format(hi_scores.Item(1), "0.0")
            frmhi.lbl_score03.Text = Format(hi_scores.Item(2), "0.0")
            frmhi.lbl_score04.Text = Format(hi_scores.Item(3), "0.0")
            frmhi.lbl_score05.Text = Format(hi_scores.Item(4), "0.0")
            frmhi.lbl_name01.Text = CStr(hi_scores_name.Item(0))
            frmhi.lbl_name02.Text = CStr(hi_scores_name.Item(1))
            frmhi.lbl_name03.Text = CStr(hi_scores_name.Item(2))
            frmhi.lbl_name04.Text = CStr(hi_scores_name.Item(3))
            frmhi.lbl_name05.Text = CStr(hi_scores_name.Item(4))
            frmhi.ShowDialog()
        End If
        frmhi.Dispose()
    End Sub
#End Region

#Region "マス周りよみ"
    ''' <summary>
    ''' Callback for masu_MAWARI: gets one neighbour square as row and column, which may lie off the
    ''' board, and the shared list, which is Nothing for callbacks that collect nothing.
    ''' </summary>
    Delegate Sub masu_Upped_SUB_DELEGATE(ByVal row As Short, ByVal col As Short, ByRef arr As ArrayList)
    ''' <summary>
    ''' Calls FUNC once per square in the ring around block masu_id, clockwise from the top-left
    ''' corner: row above, top-right corner, right column, bottom-right corner, row below from right
    ''' to left, bottom-left corner, left column from bottom to top. A block of height h and width w
    ''' gives 2w + 2h + 4 calls, e.g. 14 for 2 by 3 and 8 for a single square. Off-board squares are
    ''' passed on for each callback to filter.
    ''' </summary>
    Private Sub masu_MAWARI(ByVal masu_id As Short, ByRef arr As ArrayList, ByVal FUNC As masu_Upped_SUB_DELEGATE)
        Dim hlp_wrk As Short
        FUNC.Invoke(CShort(pbxs(masu_id).v_addressY - 1), CShort(pbxs(masu_id).v_addressX - 1), arr)
        ' Width and height are read from the anchor square at the block's stored address, the only
        ' square holding the block's size.
        For hlp_wrk = 0 To CShort(mass_address(pbxs(masu_id).v_addressY, pbxs(masu_id).v_addressX).v_w - 1)
            FUNC.Invoke(CShort(pbxs(masu_id).v_addressY - 1), pbxs(masu_id).v_addressX + hlp_wrk, arr)
        Next
        FUNC.Invoke(CShort(pbxs(masu_id).v_addressY - 1), pbxs(masu_id).v_addressX + mass_address(pbxs(masu_id).v_addressY, pbxs(masu_id).v_addressX).v_w, arr)
        For hlp_wrk = 0 To CShort(mass_address(pbxs(masu_id).v_addressY, pbxs(masu_id).v_addressX).v_h - 1)
            FUNC.Invoke(pbxs(masu_id).v_addressY + hlp_wrk, pbxs(masu_id).v_addressX + mass_address(pbxs(masu_id).v_addressY, pbxs(masu_id).v_addressX).v_w, arr)
        Next
        FUNC.Invoke(pbxs(masu_id).v_addressY + mass_address(pbxs(masu_id).v_addressY, pbxs(masu_id).v_addressX).v_h, pbxs(masu_id).v_addressX + mass_address(pbxs(masu_id).v_addressY, pbxs(masu_id).v_addressX).v_w, arr)
        For hlp_wrk = mass_address(pbxs(masu_id).v_addressY, pbxs(masu_id).v_addressX).v_w - 1 To 0 Step -1
            FUNC.Invoke(pbxs(masu_id).v_addressY + mass_address(pbxs(masu_id).v_addressY, pbxs(masu_id).v_addressX).v_h, pbxs(masu_id).v_addressX + hlp_wrk, arr)
        Next
        FUNC.Invoke(pbxs(masu_id).v_addressY + mass_address(pbxs(masu_id).v_addressY, pbxs(masu_id).v_addressX).v_h, CShort(pbxs(masu_id).v_addressX - 1), arr)
        For hlp_wrk = mass_address(pbxs(masu_id).v_addressY, pbxs(masu_id).v_addressX).v_h - 1 To 0 Step -1
            FUNC.Invoke(pbxs(masu_id).v_addressY + hlp_wrk, CShort(pbxs(masu_id).v_addressX - 1), arr)
        Next
    End Sub

    ''' <summary>
    ''' Adds the id of a neighbouring bomb block to arr once; the linear search leaves ik equal to
    ''' arr.Count when the id is absent, and only then is it added.
    ''' </summary>
    Private Sub masu_Upped_SUB1(ByVal row As Short, ByVal col As Short, ByRef arr As ArrayList)
        ' Squares outside 0 to massRowCount - 1 and 0 to massColCount - 1 are ignored, which lets
        ' the ring from masu_MAWARI run past the board edges.
        If row < 0 Or row > massRowCount - 1 Or col < 0 Or col > massColCount - 1 Then Exit Sub
        'あきが爆弾なら処理へ
        If pbxs(mass_address(row, col).v_id).v_is_bomb = True Then
            'WITHIN
            Dim ik As Short
            For ik = 0 To arr.Count - 1
                If arr(ik) = mass_address(row, col).v_id Then
                    Exit For
                End If
            Next
            '含まれていたら移行(!=は含まれていないときである)
            If ik > arr.Count - 1 Then
                arr.Add(mass_address(row, col).v_id)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the neighbouring block through masu_Upped when its view code is openable; flagged or
    ''' opened neighbours are skipped before the call.
    ''' </summary>
    Private Sub masu_Upped_SUB2(ByVal row As Short, ByVal col As Short, ByRef arr As ArrayList)
        If row < 0 Or row > massRowCount - 1 Or col < 0 Or col > massColCount - 1 Then Exit Sub
        Dim stg_mark As Short = pbxs(mass_address(row, col).v_id).v_now_masu_view
        If stg_mark = -1 Or stg_mark = -3 Or stg_mark = -4 Or _
           stg_mark = -6 Or stg_mark = -7 Or stg_mark = -9 Then
            masu_Upped(mass_address(row, col).v_id)
        End If
    End Sub

#End Region

#Region "マス上で左右ボタンクリック"
    ''' <summary>
    ''' Both buttons pressed on a block: neighbours in code -1 or -3 receive s_LRDown; masu_LRUpped
    ''' later calls s_LRUp on neighbours in code -7 or -9.
    ''' </summary>
    Private Sub masu_LRDownd(ByVal masu_id As Short)
        masu_MAWARI(masu_id, Nothing, AddressOf masu_LRDownd_SUB1)
    End Sub
    Private Sub masu_LRDownd_SUB1(ByVal row As Short, ByVal col As Short, ByRef arr As ArrayList)
        If row < 0 Or row > massRowCount - 1 Or col < 0 Or col > massColCount - 1 Then Exit Sub
        If pbxs(mass_address(row, col).v_id).v_now_masu_view = -1 Or _
           pbxs(mass_address(row, col).v_id).v_now_masu_view = -3 Then
            pbxs(mass_address(row, col).v_id).s_LRDown()
        End If
    End Sub
#End Region

#Region "マス上で左右ボタンクリック(ハーフアップ)"
    ''' <summary>
    ''' Both buttons released: counts distinct flagged neighbours (code -2). When released over the
    ''' block and that count equals its v_now_masu_view, every openable neighbour is opened through
    ''' masu_Upped_SUB2, whose set also includes -7 and -9; otherwise pressed neighbours get s_LRUp.
    ''' A block showing 2 with two flags around opens the rest; with one flag nothing opens.
    ''' </summary>
    Private Sub masu_LRUpped(ByVal masu_id As Short, ByVal isInFlg As Boolean)
        Dim ary As New ArrayList
        Me.masu_MAWARI(masu_id, ary, AddressOf Me.masu_LRUpped_SUB1)
        If isInFlg = True And ary.Count = pbxs(masu_id).v_now_masu_view Then
            Me.masu_MAWARI(masu_id, Nothing, AddressOf Me.masu_Upped_SUB2)
        Else
            Me.masu_MAWARI(masu_id, Nothing, AddressOf Me.masu_LRUpped_SUB2)
        End If
    End Sub
    Private Sub masu_LRUpped_SUB1(ByVal row As Short, ByVal col As Short, ByRef arr As ArrayList)
        If row < 0 Or row > massRowCount - 1 Or col < 0 Or col > massColCount - 1 Then Exit Sub
        ' Same de-duplication as masu_Upped_SUB1 but collecting flagged blocks, so a flag on a
        ' non-bomb still counts toward the chord.
        If pbxs(mass_address(row, col).v_id).v_now_masu_view = -2 Then
            Dim ik As Short
            For ik = 0 To arr.Count - 1
                If arr(ik) = mass_address(row, col).v_id Then
                    Exit For
                End If
            Next
            '含まれていたら移行(!=は含まれていないときである)
            If ik > arr.Count - 1 Then
                arr.Add(mass_address(row, col).v_id)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Restores neighbours left in codes -7 or -9 when a two-button release does not open anything.
    ''' </summary>
    Private Sub masu_LRUpped_SUB2(ByVal row As Short, ByVal col As Short, ByRef arr As ArrayList)
        If row < 0 Or row > massRowCount - 1 Or col < 0 Or col > massColCount - 1 Then Exit Sub
        If pbxs(mass_address(row, col).v_id).v_now_masu_view = -7 Or _
           pbxs(mass_address(row, col).v_id).v_now_masu_view = -9 Then
            pbxs(mass_address(row, col).v_id).s_LRUp()
        End If
    End Sub
#End Region

#Region "旗にﾏｰｸ変更時に残り地雷処理"
    ''' <summary>
    ''' Raised by a cell when it gains or loses a flag; the count drops per flag, can pass below
    ''' zero with more flags than bombs, and the counter repaints.
    ''' </summary>
    Private Sub flug_Made(ByVal isflug As Boolean)
        If isflug = True Then
            bom_leftnum = CShort(bom_leftnum - 1)
        Else
            bom_leftnum = CShort(bom_leftnum + 1)
        End If
        Me.pbx_BomNum.Invalidate()
    End Sub
#End Region

#Region "初期マス作成の大枠作成～他～"
    ''' <summary>
    ''' Sizes the board container to 16 pixels per square plus 3 pixels each side (166 by 166 for 10
    ''' by 10) and paints it with the same nine-part stretch of main_frame.bmp as the counter frame
    ''' in Load, source corners at columns and rows 12 to 15.
    ''' </summary>
    Private Sub setup_mainFrame(ByVal row_num As Short, ByVal col_num As Short)
        Dim cont_height As Short = CShort(3 + row_num * 16 + 3)
        Dim cont_width As Short = CShort(3 + col_num * 16 + 3)
        Me.pbx_masuContainer.Height = cont_height
        Me.pbx_masuContainer.Width = cont_width
        '------

        Dim bmp_cont As New Bitmap(cont_width, cont_height, Imaging.PixelFormat.Format32bppArgb)
        Dim nasm As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly() 'アセンブリを取得
        Dim loadstream As System.IO.Stream = nasm.GetManifestResourceStream(nasm.GetName().Name + ".main_frame.bmp") 'リソース名からストリームを取得
        Dim bmp_cont_frame_orgin As New Bitmap(loadstream)
        loadstream.Close()
        Dim cont_X As Short, cont_Y As Short
        For cont_X = 0 To 3 '左上
            For cont_Y = 0 To 3
                bmp_cont.SetPixel(cont_X, cont_Y, bmp_cont_frame_orgin.GetPixel(cont_X, cont_Y))
            Next
        Next
        For cont_X = 4 To cont_width - 5 '上
            For cont_Y = 0 To 3
                bmp_cont.SetPixel(cont_X, cont_Y, bmp_cont_frame_orgin.GetPixel(5, cont_Y))
            Next
        Next
        For cont_X = cont_width - 4 To cont_width - 1 '右上
            For cont_Y = 0 To 3
                bmp_cont.SetPixel(cont_X, cont_Y, bmp_cont_frame_orgin.GetPixel(15 + cont_X - (cont_width - 1), cont_Y))
            Next
        Next
        For cont_X = 0 To 3 '左
            For cont_Y = 4 To cont_height - 5
                bmp_cont.SetPixel(cont_X, cont_Y, bmp_cont_frame_orgin.GetPixel(cont_X, 5))
            Next
        Next
        For cont_X = 4 To cont_width - 5 '中
            For cont_Y = 4 To cont_height - 5
                bmp_cont.SetPixel(cont_X, cont_Y, bmp_cont_frame_orgin.GetPixel(5, 5))
            Next
        Next
        For cont_X = cont_width - 4 To cont_width - 1 '右
            For cont_Y = 4 To cont_height - 5
                bmp_cont.SetPixel(cont_X, cont_Y, bmp_cont_frame_orgin.GetPixel(15 + cont_X - (cont_width - 1), 5))
            Next
        Next
        For cont_X = 0 To 3 '左下
            For cont_Y = cont_height - 4 To cont_height - 1
                bmp_cont.SetPixel(cont_X, cont_Y, bmp_cont_frame_orgin.GetPixel(cont_X, 15 + cont_Y - (cont_height - 1)))
            Next
        Next
        For cont_X = 4 To cont_width - 5 '下
            For cont_Y = cont_height - 4 To cont_height - 1
                bmp_cont.SetPixel(cont_X, cont_Y, bmp_cont_frame_orgin.GetPixel(5, 15 + cont_Y - (cont_height - 1)))
            Next
        Next
        For cont_X = cont_width - 4 To cont_width - 1 '右下
            For cont_Y = cont_height - 4 To cont_height - 1
                bmp_cont.SetPixel(cont_X, cont_Y, bmp_cont_frame_orgin.GetPixel(15 + cont_X - (cont_width - 1), 15 + cont_Y - (cont_height - 1)))
            Next
        Next
        Me.pbx_masuContainer.Image = bmp_cont
    End Sub
#End Region

#Region "コンテナ判定"
    ''' <summary>
    ''' Shows the pressed face while the mouse is held on it.
    ''' </summary>
    Private Sub pbx_cont_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbx_cont.MouseDown
        pbx_cont.Image = LoadBmpCont02
    End Sub
    ''' <summary>
    ''' Coordinates are relative to the face box, so inside means 0 to Width and 0 to Height.
    ''' Releasing outside after a loss or win restores that face; every other case shows the idle
    ''' face, and a release inside restarts the game.
    ''' </summary>
    Private Sub pbx_cont_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbx_cont.MouseUp
        If is_dead = 1 And Not ((e.X >= 0 And e.X < Me.pbx_cont.Width) And (e.Y >= 0 And e.Y < Me.pbx_cont.Height)) Then
            pbx_cont.Image = LoadBmpCont03
        ElseIf is_dead = 2 And Not ((e.X >= 0 And e.X < Me.pbx_cont.Width) And (e.Y >= 0 And e.Y < Me.pbx_cont.Height)) Then
            pbx_cont.Image = LoadBmpCont04
        Else
            pbx_cont.Image = LoadBmpCont01
        End If
        If (e.X >= 0 And e.X < Me.pbx_cont.Width) And (e.Y >= 0 And e.Y < Me.pbx_cont.Height) Then
            Me.gameStart()
        End If

    End Sub
#End Region

#Region "爆弾数の表示処理"
    ''' <summary>
    ''' Draws three digits over the frame: for 0 or more, hundreds, tens and units, e.g. 125 as 1,
    ''' 2, 5 and 14 as 0, 1, 4. Negative counts draw a minus sign in the first slot and the absolute
    ''' value capped at 99 in the other two, e.g. -7 as minus, 0, 7.
    ''' </summary>
    Private Sub pbx_BomNum_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pbx_BomNum.Paint
        Dim gr As Graphics = e.Graphics
        Dim int1_bmp As Short
        'バグ取り用に99を最大値にする
        If Me.bom_leftnum < 0 Then
            Dim h_bm As Short = CShort(-1 * Me.bom_leftnum)
            If h_bm > 99 Then h_bm = 99
            gr.DrawImage(bmp_liquid_minus, 5, 5, 14, 24)
            int1_bmp = CShort((h_bm Mod 100) \ 10)
            gr.DrawImage(bmp_liquid_num(int1_bmp), 20, 5, 14, 24)
            int1_bmp = CShort(h_bm Mod 10)
            gr.DrawImage(bmp_liquid_num(int1_bmp), 35, 5, 14, 24)
        Else
            int1_bmp = CShort(Me.bom_leftnum \ 100)
            gr.DrawImage(bmp_liquid_num(int1_bmp), 5, 5, 14, 24)
            int1_bmp = CShort((Me.bom_leftnum Mod 100) \ 10)
            gr.DrawImage(bmp_liquid_num(int1_bmp), 20, 5, 14, 24)
            int1_bmp = CShort(Me.bom_leftnum Mod 10)
            gr.DrawImage(bmp_liquid_num(int1_bmp), 35, 5, 14, 24)
        End If

    End Sub
#End Region

#Region "メニュー：レベル１"
    ''' <summary>
    ''' Level items keep one check among the four, store the level in confObj and restart, since
    ''' gameStart reads the board size from it.
    ''' </summary>
    Private Sub menu_LV1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menu_LV1.Click
        menu_LV1.Checked = True : menu_LV2.Checked = False : menu_LV3.Checked = False : menu_LVOrg.Checked = False
        confObj.LV = 1
        Me.gameStart()
    End Sub
#End Region

#Region "メニュー：レベル２"
    Private Sub menu_LV2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menu_LV2.Click
        menu_LV1.Checked = False : menu_LV2.Checked = True : menu_LV3.Checked = False : menu_LVOrg.Checked = False
        confObj.LV = 2
        Me.gameStart()
    End Sub
#End Region

#Region "メニュー：レベル3"
    Private Sub menu_LV3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menu_LV3.Click
        menu_LV1.Checked = False : menu_LV2.Checked = False : menu_LV3.Checked = True : menu_LVOrg.Checked = False
        confObj.LV = 3
        Me.gameStart()
    End Sub
#End Region

#Region "メニュー：レベル4(複雑だけ)"
    ''' <summary>
    ''' Asks for a custom size and bomb count, seeded with the saved ones; cancelling leaves the
    ''' level unchanged. Rows and columns are clamped to 5 to 33, so 40 becomes 33 and 3 becomes 5.
    ''' The bomb count is kept as entered and capped to half the blocks by gameStart.
    ''' </summary>
    Private Sub menu_LVOrg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menu_LVOrg.Click
        Dim frm_G As frm_OrgGame = New frm_OrgGame()
        frm_G.iniSet(confObj.orgTate, confObj.orgYoko, confObj.orgBombNum)
        frm_G.ShowDialog()
        If frm_G.isOK = False Then
            frm_G.Dispose()
            Exit Sub
        End If

        menu_LV1.Checked = False : menu_LV2.Checked = False : menu_LV3.Checked = False : menu_LVOrg.Checked = True
        confObj.LV = 4
        confObj.orgTate = frm_G.tate
        confObj.orgYoko = frm_G.yoko
        If confObj.orgTate > 33 Then confObj.orgTate = 33
        If confObj.orgYoko > 33 Then confObj.orgYoko = 33
        If confObj.orgTate < 5 Then confObj.orgTate = 5
        If confObj.orgYoko < 5 Then confObj.orgYoko = 5
        confObj.orgBombNum = frm_G.bomnum
        frm_G.Dispose()
        Me.gameStart()
    End Sub
#End Region

#Region "メニュー：ゲームスタート"
    ''' <summary>
    ''' Restarts with the current settings; the guard in gameStart ignores it while a board is being
    ''' built.
    ''' </summary>
    Private Sub menu_start_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menu_start.Click
        Me.gameStart()
    End Sub
#End Region

#Region "フォームクローズ(終了)処理"
    ''' <summary>
    ''' Writes confObj back through ConfigInfoClass on close; within this form it is the only call
    ''' to setInfoData, so scores, options and the key reach storage here.
    ''' </summary>
    Private Sub frm_BigMineMain_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Dim conf_write As New ConfigInfoClass
        conf_write.setInfoData(confObj)
    End Sub
#End Region

#Region "このヘンはタイマー"
    ''' <summary>
    ''' Adds 0.1 per tick, so time_s follows seconds when the timer ticks every 100 milliseconds;
    ''' the box repaints only when the whole-second value grows, e.g. from 4.9 to 5.0.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        time_s += 0.1
        If Me.time_i < Int(time_s) Then
            time_i = CShort(Int(time_s))
            Me.pbx_TimeNum.Invalidate()
        End If
    End Sub
    ''' <summary>
    ''' Shows whole seconds as three digits capped at 999, e.g. 57 as 0, 5, 7.
    ''' </summary>
    Private Sub pbx_TimeNum_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pbx_TimeNum.Paint
        Dim gr As Graphics = e.Graphics
        Dim time_disp As Short, int1_bmp As Short
        time_disp = Me.time_i
        If time_disp > 999 Then time_disp = 999
        int1_bmp = CShort(time_disp \ 100)
        gr.DrawImage(bmp_liquid_num(int1_bmp), 5, 5, 14, 24)
        int1_bmp = CShort((time_disp Mod 100) \ 10)
        gr.DrawImage(bmp_liquid_num(int1_bmp), 20, 5, 14, 24)
        int1_bmp = CShort(time_disp Mod 10)
        gr.DrawImage(bmp_liquid_num(int1_bmp), 35, 5, 14, 24)
    End Sub
    Private Sub menu_Hiscore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menu_Hiscore.Click
        Me.showHiScore()
    End Sub
    ''' <summary>
    ''' Same dialog as the prompt at load; on success the key goes into confObj, written on close,
    ''' and the menu item hides.
    ''' </summary>
    Private Sub menu_regist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menu_regist.Click
        Dim fsw As frm_shareware = New frm_shareware()
        fsw.ShowDialog()
        If fsw.passOk = True Then
            confObj.shareWareKey = "ThankYouForPaying"
            Me.menu_regist.Visible = False
        End If
    End Sub
#End Region

#Region "？を用いるか物（メニュー)"
    ''' <summary>
    ''' Flips the check and confObj.useQuestion in step; unlike level and block mode changes, the
    ''' board is not rebuilt.
    ''' </summary>
    Private Sub menu_useQ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menu_useQ.Click
        If menu_useQ.Checked = True Then
            menu_useQ.Checked = False : confObj.useQuestion = False
        Else
            menu_useQ.Checked = True : confObj.useQuestion = True
        End If
    End Sub
#End Region

#Region "サウンドを用いるか物（メニュー)"
    ''' <summary>
    ''' Flips the check and confObj.useSound in step, without rebuilding the board.
    ''' </summary>
    Private Sub menu_useSound_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menu_useSound.Click
        If menu_useSound.Checked = True Then
            menu_useSound.Checked = False : confObj.useSound = False
        Else
            menu_useSound.Checked = True : confObj.useSound = True
        End If
    End Sub
#End Region

#Region "特殊ブロック設定"
    ''' <summary>
    ''' Block mode items keep one check among three, store SPBlockFlg (0 plain, 1 typhoon, 2 tatami)
    ''' and rebuild, since the mode shapes the layout in gameStart and picks the high score lists.
    ''' </summary>
    Private Sub menu_SPTujo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menu_SPTujo.Click
        menu_SPTujo.Checked = True : menu_SPTyphoon.Checked = False : menu_SPTatami.Checked = False
        confObj.SPBlockFlg = 0
        Me.gameStart()
    End Sub
    Private Sub menu_SPTyphoon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menu_SPTyphoon.Click
        menu_SPTujo.Checked = False : menu_SPTyphoon.Checked = True : menu_SPTatami.Checked = False
        confObj.SPBlockFlg = 1
        Me.gameStart()
    End Sub
    Private Sub menu_SPTatami_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menu_SPTatami.Click
        menu_SPTujo.Checked = False : menu_SPTyphoon.Checked = False : menu_SPTatami.Checked = True
        confObj.SPBlockFlg = 2
        Me.gameStart()
    End Sub
#End Region

#Region "バージョン"
    Private Sub menu_version_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menu_version.Click
        Dim frm_V As frm_version = New frm_version()
        frm_V.ShowDialog()
    End Sub
#End Region

#Region "メニュー：項目終了"
    ''' <summary>
    ''' Closing raises frm_BigMineMain_Closed, which saves the settings.
    ''' </summary>
    Private Sub menu_end_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menu_end.Click
        Me.Close()
    End Sub
#End Region

#Region "メニュー：ハイスコアクリア"
    ''' <summary>
    ''' Cancel leaves the scores alone; otherwise ConfigInfoClass.clearHiScores acts on confObj, and
    ''' the result is saved with everything else on close.
    ''' </summary>
    Private Sub menu_hidcoreClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menu_hidcoreClear.Click
        If MsgBox("ハイスコアのクリアをしてもよろしいですか？" & vbNewLine & "初級・中級・上級ともクリアされます。", MsgBoxStyle.OKCancel, "ハイスコアのクリア") = MsgBoxResult.Cancel Then
            Exit Sub
        End If
        ConfigInfoClass.clearHiScores(confObj)
        MsgBox("ハイスコアをクリアしました。")
    End Sub
#End Region

#Region "ヘルプ内容へ"
    Private Sub menu_help_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menu_help.Click
        ' Mono on Linux cannot open a document by itself, so the file goes to xdg-open there.
        If Environment.OSVersion.Platform = PlatformID.Unix Then
            System.Diagnostics.Process.Start("xdg-open", """" & path & "mine_help.chm""")
        Else
            ' Elsewhere Process.Start opens the file with the program associated with its type.
            System.Diagnostics.Process.Start(path & "mine_help.chm")
        End If
    End Sub
#End Region


End Class
