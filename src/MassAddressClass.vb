''' <summary>
''' 盤面の1マス分の情報。ブロックの起点マスだけが v_h と v_w を持ち、
''' 全マスが v_ref_row, v_ref_col で起点を指す。
''' </summary>
Public Class MassAddressClass
    Public v_ref_row As Short       '起点の行
    Public v_ref_col As Short       '起点の列
    Public v_h As Short             'ブロックの高さ(マス数)
    Public v_w As Short             'ブロックの幅(マス数)
    Public v_id As Short            'ブロックのid
End Class
