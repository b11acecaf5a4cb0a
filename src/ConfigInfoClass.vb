Imports System.Xml.Serialization


''' <summary>
''' Both instance methods build the same file path, so a save always overwrites the file that the
''' next load reads.
''' </summary>
Public Class ConfigInfoClass

    ' ===================================================================
    '  変数
    '    cls : ConfigInfoDataクラス変数
    '    
    '  仮引数で渡されたConfigInfoDataクラス変数に設定情報を読み込みます
    Public Sub getInfoData(ByRef cls As ConfigInfoData)
        Dim fname As String
        ' Cuts the executable path at its last folder separator, so "D:\Apps\mine.exe" becomes
        ' "D:\Apps\config.xml".
        fname = System.Windows.Forms.Application.ExecutablePath.Substring(0, System.Windows.Forms.Application.ExecutablePath.LastIndexOf(IO.Path.DirectorySeparatorChar)) & IO.Path.DirectorySeparatorChar & "config.xml"
        ' XmlSerializer reads and writes the public fields of ConfigInfoData, so the XML element
        ' names follow the field names.
        Dim serializer2 As New XmlSerializer(GetType(ConfigInfoData))

        Dim s2 As System.IO.FileStream
        Try
            s2 = New System.IO.FileStream(fname, IO.FileMode.Open)
            ' Through ByRef the loaded object replaces the caller's; if the file is missing or
            ' cannot be read, the error is swallowed, the file closed, and the caller's object,
            ' with its field defaults, stays.
            cls = CType(serializer2.Deserialize(s2), ConfigInfoData)
            s2.Close()
        Catch ex As Exception
            If Not s2 Is Nothing Then s2.Close()
        End Try

        Dim arr_score As ArrayList
        Dim arr_name As ArrayList
        ' The caller must pass a non-null object. Only the score list's count is tested, but the
        ' score and name lists are replaced together so they stay paired by index. For example, a
        ' file holding three LV1 scores gives a count of 3, which is below 5, so both lists become
        ' five default rows and the three stored scores are discarded.
        If cls.hi_scores_LV1.Count < 5 Then
            getDefaultHiScore(arr_score, arr_name)
            cls.hi_scores_LV1 = arr_score
            cls.hi_scores_name_LV1 = arr_name
        End If

        If cls.hi_scores_LV2.Count < 5 Then
            getDefaultHiScore(arr_score, arr_name)
            cls.hi_scores_LV2 = arr_score
            cls.hi_scores_name_LV2 = arr_name
        End If

        If cls.hi_scores_LV3.Count < 5 Then
            getDefaultHiScore(arr_score, arr_name)
            cls.hi_scores_LV3 = arr_score
            cls.hi_scores_name_LV3 = arr_name
        End If

        ' The same rule covers the ty tables next and then the tt tables, nine score and name
        ' pairs in all.
        If cls.hi_scores_LV1ty.Count < 5 Then
            getDefaultHiScore(arr_score, arr_name)
            cls.hi_scores_LV1ty = arr_score
            cls.hi_scores_name_LV1ty = arr_name
        End If

        If cls.hi_scores_LV2ty.Count < 5 Then
            getDefaultHiScore(arr_score, arr_name)
            cls.hi_scores_LV2ty = arr_score
            cls.hi_scores_name_LV2ty = arr_name
        End If

        If cls.hi_scores_LV3ty.Count < 5 Then
            getDefaultHiScore(arr_score, arr_name)
            cls.hi_scores_LV3ty = arr_score
            cls.hi_scores_name_LV3ty = arr_name
        End If

        If cls.hi_scores_LV1tt.Count < 5 Then
            getDefaultHiScore(arr_score, arr_name)
            cls.hi_scores_LV1tt = arr_score
            cls.hi_scores_name_LV1tt = arr_name
        End If

        If cls.hi_scores_LV2tt.Count < 5 Then
            getDefaultHiScore(arr_score, arr_name)
            cls.hi_scores_LV2tt = arr_score
            cls.hi_scores_name_LV2tt = arr_name
        End If

        If cls.hi_scores_LV3tt.Count < 5 Then
            getDefaultHiScore(arr_score, arr_name)
            cls.hi_scores_LV3tt = arr_score
            cls.hi_scores_name_LV3tt = arr_name
        End If
    End Sub
    ' ===================================================================
    '  仮引数で渡された配列にデフォルトのハイスコア（初期値）を入れる
    Private Sub getDefaultHiScore(ByRef arr_score As ArrayList, ByRef arr_name As ArrayList)
        ' New lists are built on every call, so the arr_score and arr_name variables reused by
        ' getInfoData never leave two categories sharing one ArrayList.
        arr_score = New ArrayList
        arr_name = New ArrayList

        ' Five entries fill exactly the table size that getInfoData checks for and that
        ' clearHiScores indexes.
        arr_score.Add(999.9)
        arr_score.Add(999.9)
        arr_score.Add(999.9)
        arr_score.Add(999.9)
        arr_score.Add(999.9)

        arr_name.Add("---")
        arr_name.Add("---")
        arr_name.Add("---")
        arr_name.Add("---")
        arr_name.Add("---")

    End Sub

    ' ===================================================================
    '  ハイスコアをクリアします
    Public Shared Sub clearHiScores(ByRef cls As ConfigInfoData)
        ' This is Shared and needs no instance; it overwrites indexes 0 to 4 of all eighteen lists
        ' in place.
        Dim i As Short

        ' Any list shorter than five makes the indexer throw ArgumentOutOfRangeException, and
        ' entries past index 4 are left untouched.
        For i = 0 To 4
            cls.hi_scores_LV1(i) = 999.9
            cls.hi_scores_LV2(i) = 999.9
            cls.hi_scores_LV3(i) = 999.9
            cls.hi_scores_LV1ty(i) = 999.9
            cls.hi_scores_LV2ty(i) = 999.9
            cls.hi_scores_LV3ty(i) = 999.9
            cls.hi_scores_LV1tt(i) = 999.9
            cls.hi_scores_LV2tt(i) = 999.9
            cls.hi_scores_LV3tt(i) = 999.9

            cls.hi_scores_name_LV1(i) = "---"
            cls.hi_scores_name_LV2(i) = "---"
            cls.hi_scores_name_LV3(i) = "---"
            cls.hi_scores_name_LV1ty(i) = "---"
            cls.hi_scores_name_LV2ty(i) = "---"
            cls.hi_scores_name_LV3ty(i) = "---"
            cls.hi_scores_name_LV1tt(i) = "---"
            cls.hi_scores_name_LV2tt(i) = "---"
            cls.hi_scores_name_LV3tt(i) = "---"
        Next i

    End Sub

    ' ===================================================================
    '  変数
    '    cls : ConfigInfoDataクラス変数
    '    
    '  仮引数で渡されたConfigInfoDataクラス変数の設定情報をファイルに書き込みます
    Public Sub setInfoData(ByRef cls As ConfigInfoData)
        Dim fname As String
        ' The path is built exactly as in getInfoData, so the file written here is the one that
        ' method reads.
        fname = System.Windows.Forms.Application.ExecutablePath.Substring(0, System.Windows.Forms.Application.ExecutablePath.LastIndexOf(IO.Path.DirectorySeparatorChar)) & IO.Path.DirectorySeparatorChar & "config.xml"

        Dim s2 As System.IO.FileStream
        Dim serializer2 As New XmlSerializer(GetType(ConfigInfoData))

        ' FileMode.Create makes a new file or truncates an existing one. Errors from opening or
        ' serializing are not caught here and reach the caller.
        s2 = New System.IO.FileStream(fname, IO.FileMode.Create)
        serializer2.Serialize(s2, cls)
        s2.Close()

    End Sub

    ' ===================================================================
    '  全設定情報保持クラス
    Public Class ConfigInfoData
        ''' <summary>
        ''' The field initializers are the values used when no file could be read, or when the file
        ''' lacks that element.
        ''' </summary>
        Public LV          As Short = 1                                'レベル
        Public orgTate     As Short = 22                               '初期縦
        Public orgYoko     As Short = 22                               '初期横
        Public orgBombNum  As Short = 60                               '初期爆弾数
        ''' <summary>
        ''' Each score list has a matching name list with the same suffix, and index i in one
        ''' belongs with index i in the other.
        ''' </summary>
        Public hi_scores_LV1     As New ArrayList    'ハイスコア配列
        Public hi_scores_LV2     As New ArrayList    'ハイスコア配列
        Public hi_scores_LV3 As New ArrayList    'ハイスコア配列
        Public hi_scores_LV1ty     As New ArrayList    'ハイスコア配列
        Public hi_scores_LV2ty     As New ArrayList    'ハイスコア配列
        Public hi_scores_LV3ty As New ArrayList    'ハイスコア配列
        Public hi_scores_LV1tt     As New ArrayList    'ハイスコア配列
        Public hi_scores_LV2tt     As New ArrayList    'ハイスコア配列
        Public hi_scores_LV3tt As New ArrayList    'ハイスコア配列
        Public hi_scores_name_LV1     As New ArrayList    'ハイスコア配列
        Public hi_scores_name_LV2     As New ArrayList    'ハイスコア配列
        Public hi_scores_name_LV3 As New ArrayList    'ハイスコア配列
        Public hi_scores_name_LV1ty     As New ArrayList    'ハイスコア配列
        Public hi_scores_name_LV2ty     As New ArrayList    'ハイスコア配列
        Public hi_scores_name_LV3ty As New ArrayList    'ハイスコア配列
        Public hi_scores_name_LV1tt     As New ArrayList    'ハイスコア配列
        Public hi_scores_name_LV2tt     As New ArrayList    'ハイスコア配列
        Public hi_scores_name_LV3tt As New ArrayList    'ハイスコア配列
        Public useQuestion As Boolean = True                           '問題使用フラグ
        Public useSound    As Boolean = True                           '音声再生フラグ
        Public SPBlockFlg  As Short = 0                                'スペシャルブロック表示フラグ
        Public shareWareKey As String = ""                             'シェアウェアキー

    End Class

End Class
