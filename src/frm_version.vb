''' <summary>
''' Shows the running assembly's version number when the form loads.
''' </summary>
Public Class frm_version
    Private Sub frm_version_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lbl_version.Text = "バージョン " & Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString()
    End Sub
End Class
