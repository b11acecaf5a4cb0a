''' <summary>
''' ゲームの効果音。exe と同じフォルダの e/ にある WAV を鳴らす。
''' サウンドメニュー(confObj.useSound)が外れている間は鳴らさない。
''' </summary>
Public Class SoundClass
    ''' <summary>
    ''' Holds the last player created, so SoundReset can stop it; each play replaces it.
    ''' </summary>
    Private player As System.Media.SoundPlayer

    Public Sub SoundZeroOpen()
        Me.play("zero_open.wav")
    End Sub

    Public Sub SoundBomb()
        Me.play("bomb.wav")
    End Sub

    Public Sub SoundClear1()
        Me.play("clear1.wav")
    End Sub

    Public Sub SoundClear2()
        Me.play("clear2.wav")
    End Sub

    ' 鳴っている音を止める(新しい盤面の開始時)
    Public Sub SoundReset()
        If Not player Is Nothing Then player.Stop()
    End Sub

    Private Sub play(ByVal fname As String)
        ' With sound off, nothing is stopped either, so a sound already playing carries on.
        If confObj.useSound = False Then Exit Sub
        Me.SoundReset()
        ' Built from the exe folder's e subfolder plus the file name.
        player = New System.Media.SoundPlayer(IO.Path.Combine(IO.Path.GetDirectoryName(Application.ExecutablePath), "e", fname))
        player.Play()
    End Sub
End Class
