''' <summary>
''' シェアウェア登録。キーの照合は ShareWareKeyCheckClass(stubs/ の代役)に任せる。
''' </summary>
Public Class frm_shareware
    ''' <summary>
    ''' Set only by an accepted key; a refused key shows a message and leaves the dialog open for
    ''' another try.
    ''' </summary>
    Public passOk As Boolean = False

    Private Sub btn_regist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_regist.Click
        If ShareWareKeyCheckClass.isValidKey(txt_key.Text) Then
            passOk = True
            Me.Close()
        Else
            MsgBox("登録キーが正しくありません。", MsgBoxStyle.Exclamation, "シェアウェア")
        End If
    End Sub
End Class
