<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Opens the game as Main does and drives it: private state by reflection, the blocks through
''' their own mouse handlers, and modal dialogs from a timer that runs inside their message loop.
''' </summary>
Friend Module TestHelper
    Public ReadOnly configPath As String = IO.Path.Combine(IO.Path.GetDirectoryName(Application.ExecutablePath), "config.xml")

    ' A new main window; config.xml beside the exe is removed first unless keepConfig.
    Function openGame(Optional ByVal keepConfig As Boolean = False, Optional ByVal seed As Integer = 0) As frm_BigMineMain
        If Not keepConfig AndAlso IO.File.Exists(configPath) Then IO.File.Delete(configPath)
        Dim frm As New frm_BigMineMain
        frm.Show()
        If seed <> 0 Then
            setFld(frm, "rand_obj", New Random(seed))
            frm.menu_start.PerformClick()
        End If
        Return frm
    End Function

    Function fld(ByVal o As Object, ByVal name As String) As Object
        Return o.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(o)
    End Function

    Sub setFld(ByVal o As Object, ByVal name As String, ByVal value As Object)
        o.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).SetValue(o, value)
    End Sub

    Function blocks(ByVal frm As frm_BigMineMain) As MasuClass()
        Dim all() As MasuClass = fld(frm, "pbxs")
        Return all.Take(CInt(fld(frm, "id_count"))).ToArray()
    End Function

    Function blockAt(ByVal frm As frm_BigMineMain, ByVal row As Integer, ByVal col As Integer) As MasuClass
        Return blocks(frm)(fld(frm, "mass_address")(row, col).v_id)
    End Function

    ' Puts the bombs on the blocks holding the given (row, col) cells, and on no other.
    Sub setBombs(ByVal frm As frm_BigMineMain, ByVal cells(,) As Integer)
        For Each b In blocks(frm)
            b.v_is_bomb = False
        Next
        For i = 0 To cells.GetLength(0) - 1
            blockAt(frm, cells(i, 0), cells(i, 1)).v_is_bomb = True
        Next
        Dim n As Short = CShort(blocks(frm).Count(Function(b) b.v_is_bomb))
        setFld(frm, "bom_num", n) : setFld(frm, "bom_leftnum", n)
    End Sub

    Sub mouse(ByVal c As Control, ByVal down As Boolean, ByVal btn As MouseButtons, Optional ByVal x As Integer = 1)
        GetType(Control).GetMethod(If(down, "OnMouseDown", "OnMouseUp"), BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {New MouseEventArgs(btn, 1, x, 1, 0)})
    End Sub

    Sub click(ByVal c As Control, Optional ByVal btn As MouseButtons = MouseButtons.Left)
        mouse(c, True, btn) : mouse(c, False, btn)
    End Sub

    ' While the result is not disposed, each modal dialog that shows gets the next step; with no
    ' step left it is closed.
    Function answering(ByVal ParamArray steps() As Action(Of Form)) As Timer
        Dim todo As New Queue(Of Action(Of Form))(steps)
        Dim t As New Timer With {.Interval = 30}
        Dim busy As Boolean = False
        AddHandler t.Tick, Sub()
                               Dim top As Form = Nothing
                               For Each f As Form In Application.OpenForms
                                   If f.Modal AndAlso f.Visible AndAlso f.DialogResult = DialogResult.None Then top = f
                               Next
                               If top Is Nothing Or busy Then Exit Sub
                               ' Mono fires no tick while one runs: the step goes to the dialog's loop.
                               Dim stp As Action(Of Form) = If(todo.Count > 0, todo.Dequeue(), Sub(f) f.Close())
                               busy = True
                               top.BeginInvoke(Sub()
                                                   busy = False
                                                   stp(top)
                                               End Sub)
                           End Sub
        t.Start()
        Return t
    End Function

    ' Steps for the custom board dialog: fill the boxes, then press OK.
    Function orgGame(ByVal tate As String, ByVal yoko As String, ByVal bomnum As String) As Action(Of Form)
        Return Sub(f)
                   Dim g As frm_OrgGame = f
                   g.txt_tate.Text = tate : g.txt_yoko.Text = yoko : g.txt_bomnum.Text = bomnum
                   g.btn_OK.PerformClick()
               End Sub
    End Function

    ' Presses a message box's button (Mono's message box is a form).
    Sub press(ByVal f As Form, ByVal text As String)
        f.Controls.OfType(Of Button)().First(Function(b) b.Text = text).PerformClick()
    End Sub
End Module
