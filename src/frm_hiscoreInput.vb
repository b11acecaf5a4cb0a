''' <summary>
''' Collects a name in a text box, where either the OK button or Enter closes the form, and on
''' closing the box is emptied if it still holds the prompt text.
''' </summary>
Public Class frm_hiscoreInput
    Dim flg As Boolean = False

    ''' <summary>
    ''' Closing here runs the Closed handler below, so the prompt text is cleared on this path too.
    ''' </summary>
    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        Me.Close()
    End Sub


    Private Sub txt_name_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_name.KeyDown
        flg = True
        ' Only Enter closes the form; other keys go on to normal typing in the box.
        If e.KeyCode = Keys.Enter Then
            Me.Close()
        End If
    End Sub

    Private Sub frm_hiscoreInput_Closed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Closed

        ' Blanks the name if the initial designer text remains, also after a key such as Enter.
        If txt_name.Text = "名前を入力できます" Then
            txt_name.Text = ""
        End If
    End Sub

    Private Sub txt_name_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_name.TextChanged

    End Sub
End Class
