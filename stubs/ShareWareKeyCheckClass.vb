' 代役(スタブ): 作者のシェアウェアキー照合はここにない。その代わりに、どのキーも受け付けない。
Public Class ShareWareKeyCheckClass
    Public Shared Function isValidKey(ByVal key As String) As Boolean
        Return False
    End Function
End Class
