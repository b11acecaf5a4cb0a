''' <summary>
''' Boards: the start, new games, levels, the custom board and the special blocks.
''' </summary>
Public Class BoardTests

    ' Every cell of the board lies in exactly one block; returns the blocks' sizes as "hxw".
    Private Function assertCovered(ByVal frm As frm_BigMineMain, ByVal rows As Integer, ByVal cols As Integer) As List(Of String)
        ' Maps each block's pixels back to cells, with the board starting 3 px in and 16 px per
        ' cell: Top=35 and Height=32 give rows (35-3)\16=2 to (35-3+32)\16-1=3. Each cell must be
        ' hit exactly once, so gaps and overlaps both fail.
        Dim hits(rows - 1, cols - 1) As Integer
        Dim sizes As New List(Of String)
        For Each b In blocks(frm)
            For r = (b.Top - 3) \ 16 To (b.Top - 3 + b.Height) \ 16 - 1
                For c = (b.Left - 3) \ 16 To (b.Left - 3 + b.Width) \ 16 - 1
                    hits(r, c) += 1
                Next
            Next
            sizes.Add(b.Height \ 16 & "x" & b.Width \ 16)
        Next
        Assert.All(hits.Cast(Of Integer)(), Sub(n) Assert.Equal(1, n))
        Return sizes
    End Function

    ''' <summary>
    ''' n &lt; 100 proves some blocks span several cells, and the bomb count is a fifth of the
    ''' blocks, not of the cells.
    ''' </summary>
    <Fact>
    Public Sub start_builds_a_level1_board_of_blocks_with_a_fifth_bombs()
        Dim frm = openGame()
        assertCovered(frm, 10, 10)
        Dim n As Integer = blocks(frm).Length
        Assert.True(n < 100)
        Assert.Equal(n \ 5, blocks(frm).Count(Function(b) b.v_is_bomb))
        Assert.Equal(CShort(n \ 5), fld(frm, "bom_leftnum"))
        Assert.True(frm.menu_LV1.Checked)
        Assert.Same(fld(frm, "LoadBmpCont01"), frm.pbx_cont.Image)
        frm.Close()
    End Sub

    <Fact>
    Public Sub levels_resize_the_board_and_move_the_check()
        Dim frm = openGame()
        ' Ends on level 1 so that returning to the first level is checked too; the container is 3
        ' px of border on each side plus 16 px per cell, so 18 cells give 294 px.
        For Each lv In {New With {.menu = frm.menu_LV2, .size = 18}, New With {.menu = frm.menu_LV3, .size = 25}, New With {.menu = frm.menu_LV1, .size = 10}}
            lv.menu.PerformClick()
            assertCovered(frm, lv.size, lv.size)
            Assert.Equal(3 + lv.size * 16 + 3, frm.pbx_masuContainer.Width)
            ' Exactly one level menu is checked after each switch.
            Assert.Equal(1, {frm.menu_LV1, frm.menu_LV2, frm.menu_LV3, frm.menu_LVOrg}.Count(Function(m) m.Checked))
            Assert.True(lv.menu.Checked)
        Next
        frm.Close()
    End Sub

    <Fact>
    Public Sub new_game_from_F2_and_the_face_resets_board_timer_and_face()
        Dim frm = openGame()
        ' Both ways of starting a new game run through the same checks: a lost board is rebuilt
        ' from new blocks, the old ones are disposed, and the timer and face reset.
        Dim restart() As Action = {Sub() frm.menu_start.PerformClick(), Sub() click(frm.pbx_cont)}
        For Each start In restart
            Dim old = blocks(frm)(0)
            Using answering()
                click(blocks(frm).First(Function(b) b.v_is_bomb))
            End Using
            Assert.Same(fld(frm, "LoadBmpCont03"), frm.pbx_cont.Image)
            start()
            Assert.NotSame(old, blocks(frm)(0))
            Assert.True(old.IsDisposed)
            Assert.All(blocks(frm), Sub(b) Assert.Equal(CShort(-1), b.v_now_masu_view))
            Assert.False(frm.Timer1.Enabled)
            Assert.Equal(0.0F, fld(frm, "time_s"))
            Assert.Same(fld(frm, "LoadBmpCont01"), frm.pbx_cont.Image)
        Next
        ' A press on the face released outside it starts nothing.
        Dim kept = blocks(frm)(0)
        ' The press on the face is released 5 px left of it, so no new board is built.
        mouse(frm.pbx_cont, True, MouseButtons.Left) : mouse(frm.pbx_cont, False, MouseButtons.Left, x:=-5)
        Assert.Same(kept, blocks(frm)(0))
        frm.Close()
    End Sub

    <Fact>
    Public Sub custom_board_takes_good_values_clamps_others_and_cancel_keeps_the_board()
        Dim frm = openGame()
        ' 20 bombs on an 8x12 board are capped at half the number of blocks.
        Using answering(orgGame("8", "12", "20"))
            frm.menu_LVOrg.PerformClick()
        End Using
        assertCovered(frm, 8, 12)
        Assert.Equal(CShort(Math.Min(20, blocks(frm).Length \ 2)), fld(frm, "bom_leftnum"))
        Assert.True(frm.menu_LVOrg.Checked And Not frm.menu_LV1.Checked)

        ' 40 rows are clamped to 33 and 3 columns are raised to 5, while 999 bombs fall to half
        ' the blocks.
        Using answering(orgGame("40", "3", "999"))
            frm.menu_LVOrg.PerformClick()
        End Using
        assertCovered(frm, 33, 5)
        Assert.Equal(CShort(blocks(frm).Length \ 2), fld(frm, "bom_leftnum"))

        ' Not a number: a message, and the dialog stays open until キャンセル.
        Dim board = blocks(frm)(0)
        Dim seen As New List(Of String)
        ' The message box comes first, then the dialog again; Cancel leaves the board and the
        ' stored rows (33 from the clamp above) unchanged.
        Using answering(orgGame("abc", "10", "10"),
                        Sub(m)
                            seen.Add(m.GetType().Name)
                            m.Close()
                        End Sub,
                        Sub(g)
                            seen.Add(g.GetType().Name)
                            CType(g, frm_OrgGame).btn_Cancel.PerformClick()
                        End Sub)
            frm.menu_LVOrg.PerformClick()
        End Using
        Assert.Equal({"MessageBoxForm", "frm_OrgGame"}, seen)
        Assert.Same(board, blocks(frm)(0))
        Assert.Equal(CShort(33), confObj.orgTate)
        frm.Close()
    End Sub

    ' The first n pieces of a pattern list as cells "x,y", failing on overlap or a piece that is
    ' no domino.
    Private Function pieceCells(ByVal arr As ArrayList, ByVal n As Integer) As HashSet(Of String)
        ' HashSet.Add returns False for a cell already taken, so any overlap among the first n
        ' pieces fails the test.
        Dim cells As New HashSet(Of String)
        For Each p As SPMassHaitiClass.SPMassClass In arr.Cast(Of SPMassHaitiClass.SPMassClass)().Take(n)
            Assert.Contains(p.h & "x" & p.w, {"1x2", "2x1"})
            For y = p.y To p.y + p.h - 1
                For x = p.x To p.x + p.w - 1
                    Assert.True(cells.Add(x & "," & y))
                Next
            Next
        Next
        Return cells
    End Function

    <Fact>
    Public Sub typhoon_rings_and_tatami_rooms_are_laid_exactly()
        Dim sp As New SPMassHaitiClass
        Dim k As Integer = 0
        ' The counts are the running totals of rings 1 to 5; each must fill the square from -k to
        ' k except the eye, e.g. 12 pieces fill the 24 cells of the 5x5 square around it.
        For Each n In {4, 12, 24, 40, 60}
            k += 1
            Dim ring As New HashSet(Of String)
            For y = -k To k
                For x = -k To k
                    If x <> 0 Or y <> 0 Then ring.Add(x & "," & y)
                Next
            Next
            Assert.True(ring.SetEquals(pieceCells(sp.typhoon_arr, n)))
        Next
        ' The whirl turns one way: the top side lies flat, the right side stands.
        Assert.Equal("1x2 2x1 1x2 2x1", String.Join(" ", sp.typhoon_arr.Cast(Of SPMassHaitiClass.SPMassClass)().Take(4).Select(Function(p) p.h & "x" & p.w)))
        ' Each count times 2 equals the room's area, e.g. 15 pieces fill 5x6=30 cells.
        Dim rooms = {3, 4, 6, 8, 10, 12, 15, 18, 21, 24, 28, 32}
        Dim sides = {"2x3", "2x4", "3x4", "4x4", "4x5", "4x6", "5x6", "6x6", "6x7", "6x8", "7x8", "8x8"}
        For i = 0 To rooms.Length - 1
            Dim h = CInt(sides(i).Split("x"c)(0)), w = CInt(sides(i).Split("x"c)(1))
            Dim room As New HashSet(Of String)
            For y = 0 To h - 1
                For x = 0 To w - 1
                    room.Add(x & "," & y)
                Next
            Next
            Assert.True(room.SetEquals(pieceCells(sp.tatamiH_arr, rooms(i))), sides(i))
        Next
    End Sub

    <Fact>
    Public Sub special_blocks_build_boards_of_their_pattern_only()
        Dim frm = openGame(seed:=7)
        frm.menu_LV2.PerformClick()
        ' Seed 7 on the normal mode yields at least one block larger than a domino, so the special
        ' modes' all-domino result below is not a property of every board.
        Assert.Contains(assertCovered(frm, 18, 18), Function(s) Not {"1x1", "1x2", "2x1"}.Contains(s))
        For Each menu In {frm.menu_SPTyphoon, frm.menu_SPTatami}
            menu.PerformClick()
            Assert.True(menu.Checked And Not frm.menu_SPTujo.Checked)
            Assert.All(assertCovered(frm, 18, 18), Sub(s) Assert.Contains(s, {"1x1", "1x2", "2x1"}))
        Next
        ' A typhoon board holds whole first rings round a 1x1 eye.
        frm.menu_SPTyphoon.PerformClick()
        ' An eye counts as a whirl when its 1x1 cell is ringed like the k=1 pattern: a flat piece
        ' above starting one cell to its left, an upright piece at its top right, a flat piece
        ' below starting at its column, and an upright piece at its bottom left.
        Dim whirls As Integer = 0
        For r = 1 To 16
            For c = 1 To 16
                ' Rows and columns 1 to 16 keep every neighbour inside the 18x18 board.
                If blockAt(frm, r, c).Width = 16 And blockAt(frm, r, c).Height = 16 And
                   blockAt(frm, r - 1, c - 1).Width = 32 And blockAt(frm, r - 1, c + 1).Height = 32 And
                   blockAt(frm, r + 1, c + 1).Width = 32 And blockAt(frm, r + 1, c - 1).Height = 32 And
                   blockAt(frm, r - 1, c - 1).Left = blockAt(frm, r, c).Left - 16 And blockAt(frm, r + 1, c + 1).Left = blockAt(frm, r, c).Left Then whirls += 1
            Next
        Next
        Assert.True(whirls > 0)
        frm.Close()
    End Sub
End Class
