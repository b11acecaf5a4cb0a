''' <summary>
''' 盤面の1ブロック。1マス16pxで h x w マスの大きさを持つ。
''' 表示コード v_now_masu_view:
'''   -1 閉, -2 旗, -3 ？, -4/-6 左ボタン押下中の -1/-3, -7/-9 両ボタン(周り)で押された -1/-3,
'''   0以上 開いた数字, -11 開けた爆弾, -12 最後に見せる爆弾, -13 間違った旗
''' </summary>
Public Class MasuClass
    Inherits PictureBox

    ''' <summary>
    ''' Raised on a left-button release inside the block outside two-button mode, with the block's
    ''' id; what opening follows is left to the handler, which also decides the block's new look.
    ''' </summary>
    Public Event masu_MouseUpped(ByVal masu_id As Short)
    ''' <summary>
    ''' Raised with True when a right press turns a closed block into a flag, and with False when a
    ''' right press removes a flag; a ? returning to closed raises nothing, because its flag was
    ''' already reported as removed.
    ''' </summary>
    Public Event masu_FlugMade(ByVal isflug As Boolean)
    ''' <summary>
    ''' Raised once each time both buttons become held on this block; later presses are ignored
    ''' until both buttons are up again.
    ''' </summary>
    Public Event masu_MouseLRDownd(ByVal masu_id As Short)
    ''' <summary>
    ''' Raised only on the first release after both buttons were held, with whether the pointer was
    ''' still inside the block's bounds at that moment.
    ''' </summary>
    Public Event masu_MouseLRUpped(ByVal masu_id As Short, ByVal isInFlg As Boolean)

    Public v_addressY As Short                  '起点の行
    Public v_addressX As Short                  '起点の列
    Public v_is_bomb As Boolean = False         '爆弾か
    Public v_isEnd As Boolean = False           'Trueでマウスを受け付けない
    ''' <summary>
    ''' Holds one of the codes in the summary; set it through s_miru so the block repaints at once.
    ''' </summary>
    Public v_now_masu_view As Short = -1        '表示コード

    Private v_id As Short
    Private path As String
    Private bmp_flag As Bitmap
    Private bmp_question As Bitmap
    Private bmp_bomb As Bitmap
    Private is_LDown As Boolean = False         '左ボタン押下中
    Private is_RDown As Boolean = False         '右ボタン押下中
    Private is_LRMode As Boolean = False        '両ボタン押下から、両方離すまで
    Private is_LRUpped As Boolean = False       '両ボタンのうち片方を離した

    ''' <summary>
    ''' Shared by every block, so the font is built once rather than once per block.
    ''' </summary>
    Private Shared num_font As New Font(Control.DefaultFont.FontFamily, 10, FontStyle.Bold)
    ''' <summary>
    ''' Indexed by the number shown; index 0 is never used because 0 draws no text, and counts above
    ''' 8 all take index 8, so 11 is drawn in Gray.
    ''' </summary>
    Private Shared num_color() As Color = {Color.Black, Color.Blue, Color.Green, Color.Red, Color.Navy, Color.Maroon, Color.Teal, Color.Black, Color.Gray}

    ''' <summary>
    ''' Sizes the control at 16 px per cell, so h=2 and w=3 give a block 32 px high and 48 px wide;
    ''' id is the value every event of this block carries.
    ''' </summary>
    Public Sub init(ByVal h As Short, ByVal w As Short, ByVal bmp_flag As Bitmap, ByVal bmp_question As Bitmap, ByVal bmp_bomb As Bitmap, ByVal id As Short, ByVal path As String)
        Me.Height = h * 16
        Me.Width = w * 16
        Me.bmp_flag = bmp_flag
        Me.bmp_question = bmp_question
        Me.bmp_bomb = bmp_bomb
        Me.v_id = id
        Me.path = path
    End Sub

#Region "表示"
    ''' <summary>
    ''' Refresh repaints synchronously, so the new look is visible even while a long cascade of
    ''' openings is still running.
    ''' </summary>
    Public Sub s_miru(ByVal n As Short)
        v_now_masu_view = n
        Me.Refresh()
    End Sub

    ' 周りの両ボタン押下で押された見た目に
    Public Sub s_LRDown()
        ' Only closed and ? blocks take the pressed look; flags and opened numbers keep theirs,
        ' and s_LRUp undoes only -7 and -9, so it never touches them either.
        If v_now_masu_view = -1 Then
            Me.s_miru(-7)
        ElseIf v_now_masu_view = -3 Then
            Me.s_miru(-9)
        End If
    End Sub

    Public Sub s_LRUp()
        If v_now_masu_view = -7 Then
            Me.s_miru(-1)
        ElseIf v_now_masu_view = -9 Then
            Me.s_miru(-3)
        End If
    End Sub

    ''' <summary>
    ''' Paints in two passes: a background chosen by the code, then a symbol over it. -4 and -7 fall
    ''' through to the grey pressed face with no symbol, while -6 and -9 get that face plus the ?.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim gr As Graphics = e.Graphics
        Dim rc As New Rectangle(0, 0, Me.Width, Me.Height)
        Select Case v_now_masu_view
            Case -1, -2, -3
                ControlPaint.DrawButton(gr, rc, ButtonState.Normal)
            Case -11
                gr.FillRectangle(Brushes.Red, rc)
            Case Else
                '押された見た目と開いたマス
                gr.FillRectangle(Brushes.Gainsboro, rc)
                gr.DrawRectangle(Pens.Gray, 0, 0, Me.Width - 1, Me.Height - 1)
        End Select
        Select Case v_now_masu_view
            Case -2
                Me.drawCenter(gr, bmp_flag)
            Case -3, -6, -9
                Me.drawCenter(gr, bmp_question)
            Case -11, -12
                Me.drawCenter(gr, bmp_bomb)
            Case -13
                Me.drawCenter(gr, bmp_flag)
                Dim pn As New Pen(Color.Red, 2)
                gr.DrawLine(pn, 2, 2, Me.Width - 3, Me.Height - 3)
                gr.DrawLine(pn, Me.Width - 3, 2, 2, Me.Height - 3)
                pn.Dispose()
            ' Zero is excluded, so an opened empty block shows only the grey face.
            Case Is > 0
                ' 周りのブロックは8より多くなり得るので数字は文字で描く
                Dim sf As New StringFormat
                sf.Alignment = StringAlignment.Center : sf.LineAlignment = StringAlignment.Center
                ' For example 3 draws in Red and 11 draws in Gray, because Math.Min caps the index
                ' at 8.
                Dim br As New SolidBrush(num_color(Math.Min(CInt(v_now_masu_view), 8)))
                gr.DrawString(CStr(v_now_masu_view), num_font, br, New RectangleF(0, 1, Me.Width, Me.Height), sf)
                br.Dispose() : sf.Dispose()
        End Select
    End Sub

    Private Sub drawCenter(ByVal gr As Graphics, ByVal bmp As Bitmap)
        ' Centres a 16x16 image in the block; a 16x32 block (1 row, 2 columns) puts it at x=8,
        ' y=0.
        gr.DrawImage(bmp, (Me.Width - 16) \ 2, (Me.Height - 16) \ 2, 16, 16)
    End Sub
#End Region

#Region "マウス"
    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        ' The base call above still runs, so MouseDown subscribers are notified even when the
        ' board is locked.
        If v_isEnd Then Exit Sub
        ' Mono は押したままのボタンも e.Button に入れる
        If (e.Button And MouseButtons.Left) <> 0 Then is_LDown = True
        If (e.Button And MouseButtons.Right) <> 0 Then is_RDown = True
        ' Once in two-button mode, further presses do nothing until OnMouseUp sees both buttons
        ' released.
        If is_LRMode Then Exit Sub
        If is_LDown And is_RDown Then
            '両ボタン
            is_LRMode = True
            ' A left press that came first left the block showing -4 or -6; this restores -1 or -3
            ' before the event is raised.
            If v_now_masu_view = -4 Then Me.s_miru(-1)
            If v_now_masu_view = -6 Then Me.s_miru(-3)
            RaiseEvent masu_MouseLRDownd(v_id)
        ElseIf e.Button = MouseButtons.Left Then
            If v_now_masu_view = -1 Then Me.s_miru(-4)
            If v_now_masu_view = -3 Then Me.s_miru(-6)
        ElseIf e.Button = MouseButtons.Right Then
            '閉 → 旗 → ？(使用時) → 閉
            If v_now_masu_view = -1 Then
                ' Right-click cycle: closed goes to flag; a flag goes to ? when useQuestion is on,
                ' otherwise straight back to closed; ? goes to closed.
                Me.s_miru(-2)
                RaiseEvent masu_FlugMade(True)
            ElseIf v_now_masu_view = -2 Then
                If confObj.useQuestion Then
                    Me.s_miru(-3)
                Else
                    Me.s_miru(-1)
                End If
                RaiseEvent masu_FlugMade(False)
            ElseIf v_now_masu_view = -3 Then
                Me.s_miru(-1)
            End If
        End If
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        If v_isEnd Then Exit Sub
        ' e.X and e.Y are relative to this block, so a release after dragging off it gives values
        ' below 0 or at or past the size.
        Dim isIn As Boolean = e.X >= 0 And e.X < Me.Width And e.Y >= 0 And e.Y < Me.Height
        ' 離したボタン(Mono は押したままのボタンも e.Button に入れる)
        Dim released As MouseButtons = e.Button And Not Control.MouseButtons
        If (released And MouseButtons.Left) <> 0 Then is_LDown = False
        If (released And MouseButtons.Right) <> 0 Then is_RDown = False
        If is_LRMode Then
            ' 最初に離した時だけ知らせ、両方離すまで他は無視
            If Not is_LRUpped Then
                ' Later releases in the same two-button gesture raise nothing more.
                is_LRUpped = True
                RaiseEvent masu_MouseLRUpped(v_id, isIn)
            End If
            ' Both flags clear only when both buttons are up, so the next press starts a fresh
            ' gesture.
            If Not is_LDown And Not is_RDown Then
                is_LRMode = False : is_LRUpped = False
            End If
        ElseIf released = MouseButtons.Left Then
            If isIn Then
                RaiseEvent masu_MouseUpped(v_id)
            ElseIf v_now_masu_view = -4 Then
                Me.s_miru(-1)
            ElseIf v_now_masu_view = -6 Then
                Me.s_miru(-3)
            End If
        End If
    End Sub
#End Region
End Class
