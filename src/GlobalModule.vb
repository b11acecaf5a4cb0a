''' <summary>
''' フォーム間で共有する変数
''' </summary>
Public Module GlobalModule
    Public confObj As ConfigInfoClass.ConfigInfoData    '設定情報(フォーム読み込み時に作成)
    Public ssndObj As New SoundClass                    'サウンド
    Public soundSingleOn As Boolean = False             '連鎖で開く間、ゼロオープン音を一度だけにするフラグ
End Module
