''' <summary>
''' Playing a board through the blocks' own mouse handling: open, flag and ?, chord, lose, win.
''' </summary>
Public Class PlayTests

    <Fact>
    Public Sub open_shows_distinct_bomb_blocks_around_and_a_zero_opens_the_rest()
        Dim frm = openGame(seed:=11)
        ' X touches one wide bomb block B through two cells; B lies in rows 0 to 3.
        Dim x = blocks(frm).First(Function(b) b.v_addressY >= 1 And b.v_addressY <= 4 And b.v_addressX <= 8 AndAlso
                                     blockAt(frm, b.v_addressY - 1, b.v_addressX) Is blockAt(frm, b.v_addressY - 1, b.v_addressX + 1))
        ' X touches B through two cells yet must show 1, so the count is of distinct bomb blocks,
        ' not of bomb cells.
        Dim bomb = blockAt(frm, x.v_addressY - 1, x.v_addressX)
        ' Leaves B as the only bomb, so every other count is known.
        setBombs(frm, {{bomb.v_addressY, bomb.v_addressX}})
        click(x)
        Assert.Equal(CShort(1), x.v_now_masu_view)
        ' The first opening starts the timer.
        Assert.True(frm.Timer1.Enabled)
        Assert.Equal(1, blocks(frm).Count(Function(b) b.v_now_masu_view >= 0))
        Using answering()
            ' Row 9, column 9 is far from B, so it shows 0 and the cascade opens every block
            ' except the bomb.
            click(blockAt(frm, 9, 9))
        End Using
        Assert.Equal(CShort(0), blockAt(frm, 9, 9).v_now_masu_view)
        Assert.All(blocks(frm).Where(Function(b) b IsNot bomb), Sub(b) Assert.True(b.v_now_masu_view >= 0))
        Assert.Equal(CShort(-1), bomb.v_now_masu_view)
        frm.Close()
    End Sub

    <Fact>
    Public Sub right_click_cycles_flag_and_question_and_moves_the_counter()
        Dim frm = openGame(seed:=1)
        Dim b = blocks(frm).First(Function(m) Not m.v_is_bomb)
        Dim bombs As Short = fld(frm, "bom_leftnum")
        ' Each right click is paired with the code and counter it must leave: the flag takes one
        ' off, the ? gives it back, and closed leaves it as is.
        For Each expect In {New Short() {-2, bombs - 1}, New Short() {-3, bombs}, New Short() {-1, bombs}}
            click(b, MouseButtons.Right)
            Assert.Equal({expect(0), expect(1)}, {b.v_now_masu_view, fld(frm, "bom_leftnum")})
        Next
        ' With ? off, two right clicks go flag then closed, skipping ?.
        frm.menu_useQ.PerformClick()
        click(b, MouseButtons.Right)
        click(b, MouseButtons.Right)
        Assert.Equal({CShort(-1), bombs}, {b.v_now_masu_view, fld(frm, "bom_leftnum")})
        ' Opened blocks take no flag; flags past the bombs show a minus.
        click(b)
        ' The block was just opened, so this right click must change nothing.
        click(b, MouseButtons.Right)
        Assert.True(b.v_now_masu_view >= 0)
        ' Flagging every closed block places more flags than bombs, driving the counter below
        ' zero.
        For Each c In blocks(frm).Where(Function(m) m.v_now_masu_view = -1)
            click(c, MouseButtons.Right)
        Next
        Assert.True(CShort(fld(frm, "bom_leftnum")) < 0)
        Dim shot As New Bitmap(frm.pbx_BomNum.Width, frm.pbx_BomNum.Height)
        frm.pbx_BomNum.DrawToBitmap(shot, New Rectangle(0, 0, shot.Width, shot.Height))
        ' A pixel of the drawn counter must match the minus bitmap.
        Assert.Equal(CType(fld(frm, "bmp_liquid_minus"), Bitmap).GetPixel(5, 5).ToArgb(), shot.GetPixel(10, 15).ToArgb())
        frm.Close()
    End Sub

    <Fact>
    Public Sub both_buttons_on_a_number_open_its_neighbours_only_when_the_flags_match()
        Dim frm = openGame(seed:=5)
        ' Picks a block with a row above and a row below it on the 10x10 board, so both neighbours
        ' used below exist.
        Dim x = blocks(frm).First(Function(b) b.v_addressY >= 1 And b.v_addressY + b.Height \ 16 <= 9)
        Dim bomb = blockAt(frm, x.v_addressY - 1, x.v_addressX)
        Dim below = blockAt(frm, x.v_addressY + x.Height \ 16, x.v_addressX)
        setBombs(frm, {{bomb.v_addressY, bomb.v_addressX}})
        click(x)
        Assert.Equal(CShort(1), x.v_now_masu_view)
        ' Holds left then right on X and checks that the closed neighbours show -7 while a flag
        ' keeps -2, then releases right and left inside X (x=1) or outside it (x=-5).
        Dim chord = Sub(inside As Boolean)
                        mouse(x, True, MouseButtons.Left) : mouse(x, True, MouseButtons.Right)
                        Assert.Equal({CShort(-7), CShort(If(bomb.v_now_masu_view = -2, -2, -7))}, {below.v_now_masu_view, bomb.v_now_masu_view})
                        mouse(x, False, MouseButtons.Right, If(inside, 1, -5)) : mouse(x, False, MouseButtons.Left, If(inside, 1, -5))
                    End Sub
        ' No flag is placed, so X's 1 is not matched and nothing opens; the neighbours return to
        ' -1.
        chord(True)
        Assert.Equal({CShort(-1), CShort(-1)}, {below.v_now_masu_view, bomb.v_now_masu_view})
        ' With the flag placed, a release outside X still opens nothing.
        click(bomb, MouseButtons.Right)
        chord(False)
        Assert.Equal(CShort(-1), below.v_now_masu_view)
        ' Flag count and number now match and the release is inside, so the neighbour below opens
        ' and the flag stays.
        Using answering()
            chord(True)
        End Using
        Assert.True(below.v_now_masu_view >= 0)
        Assert.Equal(CShort(-2), bomb.v_now_masu_view)
        frm.Close()
    End Sub

    <Fact>
    Public Sub opening_a_bomb_shows_bombs_and_wrong_flags_and_locks_the_board()
        Dim frm = openGame()
        Dim bombs = blocks(frm).Where(Function(b) b.v_is_bomb).ToArray()
        Dim safe = blocks(frm).Where(Function(b) Not b.v_is_bomb).ToArray()
        ' The flagged safe block must become -13 and the flagged bomb must keep its flag.
        click(safe(0), MouseButtons.Right)
        click(bombs(1), MouseButtons.Right)
        click(bombs(0))
        Assert.Equal(CShort(-11), bombs(0).v_now_masu_view)
        Assert.Equal(CShort(-2), bombs(1).v_now_masu_view)
        ' The opened bomb shows -11 and every unflagged bomb other than it shows -12.
        Assert.All(bombs.Skip(2), Sub(b) Assert.Equal(CShort(-12), b.v_now_masu_view))
        Assert.Equal(CShort(-13), safe(0).v_now_masu_view)
        Assert.Same(fld(frm, "LoadBmpCont03"), frm.pbx_cont.Image)
        Assert.False(frm.Timer1.Enabled)
        ' After the loss the board ignores left and right clicks alike.
        click(safe(1))
        click(safe(1), MouseButtons.Right)
        Assert.Equal(CShort(-1), safe(1).v_now_masu_view)
        frm.Close()
    End Sub

    <Fact>
    Public Sub a_win_enters_the_time_at_its_rank_with_the_name()
        Dim frm = openGame(seed:=2)
        ' The tables are set so 25 s ranks third.
        confObj.hi_scores_LV1 = New ArrayList({10.0, 20.0, 30.0, 40.0, 50.0})
        confObj.hi_scores_name_LV1 = New ArrayList({"a", "b", "c", "d", "e"})
        setBombs(frm, {{0, 0}})
        ' The time is set directly, so the win needs no waiting.
        setFld(frm, "time_s", 25.0F)
        Dim shown As New List(Of String)
        ' The first dialog takes the name, the second shows the table; both are checked through
        ' their labels.
        Using answering(Sub(f)
                            Dim dlg As frm_hiscoreInput = f
                            shown.Add(dlg.lbl_NUM.Text & " " & dlg.lbl_score.Text)
                            dlg.txt_name.Text = "テスト"
                            dlg.btn_OK.PerformClick()
                        End Sub,
                        Sub(f)
                            Dim tbl As frm_HiScore = f
                            shown.Add(tbl.lbl_LV.Text & " " & tbl.lbl_score03.Text & " " & tbl.lbl_name03.Text)
                            tbl.Close()
                        End Sub)
            click(blockAt(frm, 9, 9))
        End Using
        Assert.Equal({"３位ランクイン 記録：25.0秒", "初級 25.0 テスト"}, shown)
        ' The new time is inserted at index 2 and 50.0 drops off the end; it goes in as a Single,
        ' unlike the Doubles around it.
        Assert.Equal(New Object() {10.0, 20.0, 25.0F, 30.0, 40.0}, confObj.hi_scores_LV1.ToArray())
        Assert.Equal(New Object() {"a", "b", "テスト", "c", "d"}, confObj.hi_scores_name_LV1.ToArray())
        Assert.Same(fld(frm, "LoadBmpCont04"), frm.pbx_cont.Image)
        Assert.False(frm.Timer1.Enabled)
        Assert.All(blocks(frm), Sub(b) Assert.True(b.v_isEnd))
        frm.Close()
    End Sub
End Class
