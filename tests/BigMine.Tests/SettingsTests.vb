''' <summary>
''' Settings, config.xml, high score tables, sound, timer and the help menu's windows.
''' </summary>
Public Class SettingsTests

    <Fact>
    Public Sub question_and_sound_menus_toggle_their_check_and_setting()
        Dim frm = openGame()
        ' Both menus start checked, with their settings True.
        For Each m In {New With {.menu = frm.menu_useQ, .setting = New Func(Of Boolean)(Function() confObj.useQuestion)},
                       New With {.menu = frm.menu_useSound, .setting = New Func(Of Boolean)(Function() confObj.useSound)}}
            Assert.True(m.menu.Checked And m.setting.Invoke())
            m.menu.PerformClick()
            Assert.False(m.menu.Checked Or m.setting.Invoke())
            m.menu.PerformClick()
            Assert.True(m.menu.Checked And m.setting.Invoke())
        Next
        frm.Close()
    End Sub

    <Fact>
    Public Sub sound_plays_each_events_own_wav_only_while_checked()
        Dim frm = openGame()
        ' Reads the private player by reflection; it is cleared first, so "" means no player was
        ' ever created.
        Dim played = Function() As String
                         Dim p As Media.SoundPlayer = fld(ssndObj, "player")
                         Return If(p Is Nothing, "", IO.Path.GetFileName(p.SoundLocation))
                     End Function
        setFld(ssndObj, "player", Nothing)
        ' With sound off, opening a bomb creates no player at all.
        frm.menu_useSound.PerformClick()
        click(blocks(frm).First(Function(b) b.v_is_bomb))
        Assert.Equal("", played())
        frm.menu_useSound.PerformClick()
        frm.menu_start.PerformClick()
        click(blocks(frm).First(Function(b) b.v_is_bomb))
        Assert.Equal("bomb.wav", played())
        ' Each sound method must load its own file.
        For Each ev In {New With {.wav = "zero_open.wav", .play = New Action(AddressOf ssndObj.SoundZeroOpen)},
                        New With {.wav = "clear1.wav", .play = New Action(AddressOf ssndObj.SoundClear1)},
                        New With {.wav = "clear2.wav", .play = New Action(AddressOf ssndObj.SoundClear2)}}
            ev.play.Invoke()
            Assert.Equal(ev.wav, played())
        Next
        frm.Close()
    End Sub

    <Fact>
    Public Sub settings_and_tables_are_kept_in_config_xml()
        Dim frm = openGame()
        ' These are the defaults of a fresh config.
        Assert.Equal({1, 22, 22, 60, 0}, {confObj.LV, confObj.orgTate, confObj.orgYoko, confObj.orgBombNum, confObj.SPBlockFlg})
        Assert.Equal(Enumerable.Repeat(Of Object)(999.9, 5), confObj.hi_scores_LV2tt.ToArray())
        ' Each changed setting must come back after the form is closed from the menu and reopened.
        frm.menu_LV2.PerformClick() : frm.menu_useQ.PerformClick() : frm.menu_useSound.PerformClick() : frm.menu_SPTatami.PerformClick()
        ' The custom values 7, 9 and 5 are kept even though the board then returns to level 2.
        Using answering(orgGame("7", "9", "5"), Sub(f) f.Close())
            frm.menu_LVOrg.PerformClick()
        End Using
        frm.menu_LV2.PerformClick()
        confObj.hi_scores_LV2tt(0) = 33.3 : confObj.hi_scores_name_LV2tt(0) = "名前"
        frm.menu_end.PerformClick()
        Assert.True(frm.IsDisposed And IO.File.Exists(configPath))

        frm = openGame(keepConfig:=True)
        Assert.True(frm.menu_LV2.Checked And frm.menu_SPTatami.Checked)
        Assert.False(frm.menu_useQ.Checked Or frm.menu_useSound.Checked Or confObj.useQuestion Or confObj.useSound)
        ' SPBlockFlg 2 is the stored value after tatami mode was chosen.
        Assert.Equal({2, 7, 9, 5, 2}, {confObj.LV, confObj.orgTate, confObj.orgYoko, confObj.orgBombNum, confObj.SPBlockFlg})
        Assert.Equal({33.3, "名前"}, {confObj.hi_scores_LV2tt(0), confObj.hi_scores_name_LV2tt(0)})
        frm.Close()

        ' A score list of fewer than five entries comes back as the default table.
        Dim conf As New ConfigInfoClass, data As New ConfigInfoClass.ConfigInfoData
        ' A stored list shorter than five entries reads back as the default table, while the other
        ' tables keep their values.
        conf.getInfoData(data)
        data.hi_scores_LV3 = New ArrayList({1.0, 2.0}) : data.hi_scores_name_LV3 = New ArrayList({"x", "y"})
        conf.setInfoData(data)
        Dim back As New ConfigInfoClass.ConfigInfoData
        conf.getInfoData(back)
        Assert.Equal(Enumerable.Repeat(Of Object)(999.9, 5), back.hi_scores_LV3.ToArray())
        Assert.Equal(Enumerable.Repeat(Of Object)("---", 5), back.hi_scores_name_LV3.ToArray())
        Assert.Equal(33.3, back.hi_scores_LV2tt(0))
    End Sub

    <Fact>
    Public Sub high_scores_show_the_table_of_level_and_block_mode_and_none_for_a_custom_board()
        Dim frm = openGame()
        ' Level 2 in typhoon mode selects the table titled 中級(タイフーン).
        frm.menu_LV2.PerformClick() : frm.menu_SPTyphoon.PerformClick()
        confObj.hi_scores_LV2ty(0) = 12.3 : confObj.hi_scores_name_LV2ty(0) = "台風"
        Dim shown As New List(Of String)
        Dim record = Sub(f As Form)
                         Dim tbl As frm_HiScore = f
                         shown.Add(tbl.lbl_LV.Text & " " & tbl.lbl_score01.Text & " " & tbl.lbl_name01.Text & " " & tbl.lbl_score02.Text)
                         tbl.Close()
                     End Sub
        Using answering(record)
            frm.menu_Hiscore.PerformClick()
        End Using
        Assert.Equal({"中級(タイフーン) 12.3 台風 999.9"}, shown)
        Using answering(orgGame("10", "10", "10"), record)
            frm.menu_LVOrg.PerformClick()
            frm.menu_Hiscore.PerformClick()
        End Using
        ' On a custom board, the high score menu opens no table.
        Assert.Single(shown)
        frm.Close()
    End Sub

    <Fact>
    Public Sub clearing_high_scores_asks_first_then_clears_every_table()
        Dim frm = openGame()
        confObj.hi_scores_LV1(0) = 11.1 : confObj.hi_scores_name_LV3tt(4) = "x"
        ' Cancel in the confirmation keeps every table; OK then resets the LV1 and LV3tt tables
        ' alike.
        Using answering(Sub(m) press(m, "Cancel"))
            frm.menu_hidcoreClear.PerformClick()
        End Using
        Assert.Equal({11.1, "x"}, {confObj.hi_scores_LV1(0), confObj.hi_scores_name_LV3tt(4)})
        Using answering(Sub(m) press(m, "OK"))
            frm.menu_hidcoreClear.PerformClick()
        End Using
        Assert.Equal({999.9, "---"}, {confObj.hi_scores_LV1(0), confObj.hi_scores_name_LV3tt(4)})
        frm.Close()
    End Sub

    <Fact>
    Public Sub timer_shows_whole_seconds()
        Dim frm = openGame()
        For i = 1 To 25
            GetType(frm_BigMineMain).GetMethod("Timer1_Tick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, {frm.Timer1, EventArgs.Empty})
        Next
        ' After 25 ticks, time_i must be 2.
        Assert.Equal(CShort(2), fld(frm, "time_i"))
        frm.Close()
    End Sub

    <Fact>
    Public Sub shareware_refuses_every_key_and_stays_unregistered()
        Dim frm = openGame()
        Dim dlg As frm_shareware = Nothing
        Dim seen As New List(Of String)
        Dim tryKey = Function(key As String) New Action(Of Form)(Sub(f)
                                                                     dlg = f
                                                                     seen.Add(f.GetType().Name)
                                                                     dlg.txt_key.Text = key
                                                                     dlg.btn_regist.PerformClick()
                                                                 End Sub)
        Dim refused = Sub(m As Form)
                          seen.Add(m.GetType().Name)
                          m.Close()
                      End Sub
        ' Two keys, one of them empty, are each refused with a message before the dialog is
        ' closed.
        Using answering(tryKey("ABCD-EFGH-1234"), refused, tryKey(""), refused, Sub(f) CType(f, frm_shareware).btn_close.PerformClick())
            frm.menu_regist.PerformClick()
        End Using
        Assert.Equal({"frm_shareware", "MessageBoxForm", "frm_shareware", "MessageBoxForm"}, seen)
        ' The key stays unstored and the register menu stays visible.
        Assert.False(dlg.passOk)
        Assert.True(frm.menu_regist.Visible)
        Assert.Equal("", confObj.shareWareKey)
        frm.Close()
    End Sub

    <Fact>
    Public Sub version_shows_name_and_version()
        Dim frm = openGame()
        Dim shown As String = ""
        Using answering(Sub(f)
                            Dim v As frm_version = f
                            shown = v.lbl_title.Text & " " & v.lbl_version.Text
                            v.btn_OK.PerformClick()
                        End Sub)
            frm.menu_version.PerformClick()
        End Using
        ' The label texts must join to the title followed by the assembly's version.
        Assert.Equal("マインスイーパ 複雑 バージョン " & GetType(frm_version).Assembly.GetName().Version.ToString(), shown)
        frm.Close()
    End Sub

    <Fact>
    Public Sub help_file_is_a_compiled_help_beside_the_exe()
        Dim frm = openGame()
        Dim chm As String = fld(frm, "path") & "mine_help.chm"
        ' ITSF is the signature at the start of a compiled HTML help file; path ends with its
        ' separator, since the file name is joined to it directly.
        Assert.Equal("ITSF", Text.Encoding.ASCII.GetString(IO.File.ReadAllBytes(chm), 0, 4))
        frm.Close()
    End Sub
End Class
