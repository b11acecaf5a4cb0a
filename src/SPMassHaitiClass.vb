''' <summary>
''' 特殊ブロックの配置表。各ピースは開始マスからの位置(x, y)と大きさ(h, w)をマス単位で持つ。
''' </summary>
Public Class SPMassHaitiClass
    ''' <summary>
    ''' One piece: h rows by w columns, placed x columns and y rows away from the start cell.
    ''' </summary>
    Public Class SPMassClass
        Public h As Short
        Public w As Short
        Public x As Short
        Public y As Short

        Public Sub New(ByVal h As Short, ByVal w As Short, ByVal x As Short, ByVal y As Short)
            Me.h = h : Me.w = w : Me.x = x : Me.y = y
        End Sub
    End Class

    Public typhoon_arr As New ArrayList     'タイフーン(渦)
    Public tatamiH_arr As New ArrayList     '畳

    Public Sub New()
        Dim k As Short, j As Short
        ' タイフーン: 開始マスを目にして、距離kの輪を4k枚のドミノで同じ向きに回す(4,8,12,16,20枚)
        For k = 1 To 5
            For j = 0 To k - 1 '上
                typhoon_arr.Add(New SPMassClass(1, 2, CShort(-k + 2 * j), -k))
            Next
            For j = 0 To k - 1 '右
                typhoon_arr.Add(New SPMassClass(2, 1, k, CShort(-k + 2 * j)))
            Next
            For j = 0 To k - 1 '下
                typhoon_arr.Add(New SPMassClass(1, 2, CShort(-k + 1 + 2 * j), k))
            Next
            For j = 0 To k - 1 '左
                typhoon_arr.Add(New SPMassClass(2, 1, -k, CShort(-k + 1 + 2 * j)))
            Next
        Next

        ' 畳: 縦2x横3の3枚の部屋から、右に列(C)か下に行(R)の帯を足して8x8の32枚まで
        tatamiH_arr.Add(New SPMassClass(2, 1, 0, 0))
        tatamiH_arr.Add(New SPMassClass(1, 2, 1, 0))
        tatamiH_arr.Add(New SPMassClass(1, 2, 1, 1))
        ' The room starts 2 rows by 3 columns, covered by the three pieces above.
        Dim room_h As Short = 2, room_w As Short = 3
        Dim obi As Char
        ' C adds room_h/2 upright pieces as a new column and R adds room_w/2 flat pieces as a new
        ' row, so each strip is even-length when it is added. The rooms grow
        ' 2x3→2x4→3x4→4x4→4x5→4x6→5x6→6x6→6x7→6x8→7x8→8x8.
        For Each obi In "CRRCCRRCCRR"
            If obi = "C"c Then
                For j = 0 To room_h - 1 Step 2
                    tatamiH_arr.Add(New SPMassClass(2, 1, room_w, j))
                Next
                room_w += 1
            Else
                For j = 0 To room_w - 1 Step 2
                    tatamiH_arr.Add(New SPMassClass(1, 2, j, room_h))
                Next
                room_h += 1
            End If
        Next
    End Sub
End Class
