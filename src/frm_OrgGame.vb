''' <summary>
''' 盤面の変更。縦・横・爆弾数を受け取る。範囲の制限はメインフォームで行う。
''' </summary>
Public Class frm_OrgGame
    ''' <summary>
    ''' Stays False unless all three fields parse, so the caller knows whether to read tate, yoko
    ''' and bomnum.
    ''' </summary>
    Public isOK As Boolean = False
    Public tate As Short
    Public yoko As Short
    Public bomnum As Short

    ' 現在の設定を入力欄に入れる
    Public Sub iniSet(ByVal tate As Short, ByVal yoko As Short, ByVal bomnum As Short)
        txt_tate.Text = CStr(tate)
        txt_yoko.Text = CStr(yoko)
        txt_bomnum.Text = CStr(bomnum)
    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        ' And evaluates all three TryParse calls; text outside the Short range, such as 99999,
        ' also fails. The dialog stays open after the message.
        If Not (Short.TryParse(txt_tate.Text, tate) And Short.TryParse(txt_yoko.Text, yoko) And Short.TryParse(txt_bomnum.Text, bomnum)) Then
            MsgBox("縦・横・爆弾数には整数を入力してください。", MsgBoxStyle.Exclamation, "盤面の変更")
            Exit Sub
        End If
        isOK = True
        Me.Close()
    End Sub
End Class
