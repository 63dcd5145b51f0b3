''' <summary>Start, screen definition, settings, options and the keys F1 and F3.</summary>
Public Class StartTests

    ''' <summary>
    ''' A first start with no screen definition writes the default definition, opens the range form
    ''' from the settings, and keeps the settings when F1 ends the program.
    ''' </summary>
    <Fact>
    Public Sub FirstStartWritesTheDefinitionAndOpensTheRangeForm()
        Script.Settings("Xml担当者", "00042", "Xml担当Level", "3", "Xml店舗", "12")
        ' With no statements, Data only empties the tables.
        Script.Data()
        Dim s As New Script
        s.Act(Sub()
                  Dim f = Script.Range
                  Assert.Equal("SY0763売上モニター", f.Text)
                  ' The header takes its store and person from the settings, and here the terminal
                  ' is 1.
                  Assert.Equal({"売上モニター", "前受情報", "Ver 1.0.0.0", "店舗番号:", "12", "端末番号:", "1", "担当者:", "00042"}, f.CntHP.mcntHP_NAME.Take(9))
                  ' Only F1, F3, F5, F6, F7 and F8 are enabled out of the twelve keys.
                  Assert.Equal({1, 3, 5, 6, 7, 8}, Enumerable.Range(1, 12).Where(Function(k) f.CntFP.mbtnKey(k).Enabled))
                  Assert.Equal("F8" & vbCrLf & "ＣＳＶ", f.CntFP.mbtnKey(8).Text)
                  Assert.True(f.txt店舗From.Visible And f.txt店舗To.Visible And f.txt得意先To.Visible And f.txtテンダーFrom.Visible)
                  Assert.False(f.txt年月From.Visible Or f.txt部門From.Visible Or f.txt年月日From.Visible)
                  ' The defaults are store 0 to 99999 and tender 1 to 10, and the date range
                  ' starts one month back.
                  Assert.Equal({"0", "99999", "1", "10"}, {f.txt店舗From.Text, f.txt店舗To.Text, f.txtテンダーFrom.Text, f.txtテンダーTo.Text})
                  Assert.Equal(Format(Now.AddMonths(-1), "yyyy/MM/dd"), f.txt日付From.Text)
                  Assert.Equal("取置中", f.chk1_1.Text)
                  Assert.True(f.chk1_1.Checked And Not f.chk1_2.Checked And Not f.chk1_3.Checked)
                  Assert.False(f.mblnERR_On)
                  ' The command line reaches slots 1.. of the range form, split at the commas.
                  Assert.Equal(Split(Command(), ",")(0), f.gudtCommandData(1).mstrCommand)
              End Sub).Key(1).Run()
        ' F1 closes the form, and Main clears the global on its way out.
        Assert.Null(gFrmプリント範囲)
        ' The new definition is written in Shift_JIS and carries the screen title.
        Assert.Contains("売上モニター", File.ReadAllText(Script.DefinitionFile, Text.Encoding.GetEncoding("Shift_JIS")))
        Dim strSettings As String = File.ReadAllText(Script.SettingsFile)
        Assert.Contains("<Xml担当者>00042</Xml担当者>", strSettings)
        Assert.Contains("<Xml担当Level>3</Xml担当Level>", strSettings)
    End Sub

    ''' <summary>
    ''' Edits the written definition to rename the screen and to show and move the 基準年月 row, then
    ''' replaces the definition with broken XML.
    ''' </summary>
    <Fact>
    Public Sub EditedDefinitionIsFollowedAndAnUnreadableOneClosesWithMessage90()
        Script.Settings()
        Script.Data()
        Dim s As New Script
        s.Key(1).Run()
        Dim sjis = Text.Encoding.GetEncoding("Shift_JIS")
        Dim strDef As String = File.ReadAllText(Script.DefinitionFile, sjis)
        ' In the 基準年月 row the first field goes from 0000 to 0001, and the last two become 0300 and
        ' 0400. The next run must show that box at (300, 400).
        strDef = strDef.Replace("売上モニター", "前受一覧").Replace("基準年月*:     ,0000,000,0220,0160", "基準年月*:     ,0001,000,0300,0400")
        File.WriteAllText(Script.DefinitionFile, strDef, sjis)
        s = New Script
        s.Act(Sub()
                  Assert.Equal("SY0763前受一覧", Script.Range.Text)
                  Assert.True(Script.Range.txt年月From.Visible And Script.Range.lbl年月.Visible)
                  Assert.Equal(New Point(300, 400), Script.Range.txt年月From.Location)
              End Sub).Key(1).Run()

        ' Cut-off XML that the program cannot parse.
        File.WriteAllText(Script.DefinitionFile, "<XmlData><Xml名称>", sjis)
        s = New Script
        ' The only step is answering the error box. After it the program must end by itself, or
        ' the watchdog fails the run.
        s.Answer().Run()
        Assert.Equal({"画面定義ファイルが読めません。"}, s.Messages)
    End Sub

    ''' <summary>
    ''' SNAME rows of company 1 under 999 set the option globals, and a company 2 row does not.
    ''' </summary>
    <Fact>
    Public Sub OptionRowsOfSNAMEReachTheGlobals()
        Script.Settings()
        ' Options 28, 34, 40 and 73 carry 2, 3, 1 and 1, and option 40 also reaches gobjSyohn.
        Script.Data("INSERT INTO SNAME VALUES (1, 999, 28, 'a', 2), (1, 999, 34, 'b', 3), (1, 999, 40, 'c', 1), (1, 999, 73, 'd', 1), (2, 999, 28, 'e', 5)")
        Dim s As New Script
        s.Key(1).Run()
        Assert.Equal({2, 3, 1, 1, 1}, {gintIniCYOUAI, gint数量少数桁, gintSyohnTenpoLock, gobjSyohn.mintSyohnTenpoLock, gintEOSCD})
        Script.Settings()
        Script.Data("INSERT INTO SNAME VALUES (2, 999, 28, 'e', 5)")
        s = New Script
        s.Key(1).Run()
        ' The globals live on between runs in the same process. Reading 0 here shows that each
        ' start resets them rather than keeping the previous run's 2, 1 and 1.
        Assert.Equal({0, 0, 0}, {gintIniCYOUAI, gintSyohnTenpoLock, gintEOSCD})
    End Sub

    ''' <summary>
    ''' F3 puts txt日付From back to one month ago and txt年月日To to one month ahead, first by button
    ''' click and then by key through the X server.
    ''' </summary>
    <Fact>
    Public Sub F3PutsTheDateRangesBackByClickAndByKeyboard()
        Script.Settings()
        Script.Data()
        Dim strFrom As String = Format(Now.AddMonths(-1), "yyyy/MM/dd")
        Dim s As New Script
        s.Act(Sub()
                  Script.Range.txt日付From.Text = "2020/01/01"
                  Script.Range.txt年月日To.Text = "2020/12/31"
              End Sub).Key(3).Act(Sub()
                                      Assert.Equal(strFrom, Script.Range.txt日付From.Text)
                                      Assert.Equal(Format(Now.AddMonths(1), "yyyy/MM/dd"), Script.Range.txt年月日To.Text)
                                      Script.Range.txt日付From.Text = "2020/01/01"
                                  End Sub).Press(3) _
         .Step(Function() Script.Range.txt日付From.Text = strFrom, Sub() EndTests.Xdotool("key F1")).Run()
        ' The F1 sent through the X server has ended the program.
        Assert.Null(gFrmプリント範囲)
    End Sub

    ''' <summary>
    ''' mblnERR_On turns on for a non-numeric box, a From above its To, or an empty date, and turns
    ''' off once each of these is put right.
    ''' </summary>
    <Fact>
    Public Sub InputErrorFlagFollowsTheShownBoxes()
        Script.Settings()
        Script.Data()
        Dim s As New Script
        s.Act(Sub()
                  Dim f = Script.Range
                  f.txt店舗From.Text = "5x"
                  Assert.True(f.mblnERR_On)
                  f.txt店舗From.Text = "500"
                  ' A From of 500 above a To of 400 counts as an error even though both values are
                  ' numeric.
                  f.txt店舗To.Text = "400"
                  Assert.True(f.mblnERR_On)
                  f.txt店舗To.Text = "500"
                  Assert.False(f.mblnERR_On)
                  f.txt日付To.Text = ""
                  Assert.True(f.mblnERR_On)
                  f.txt日付To.Text = "2099/01/01"
                  ' A hidden box does not count.
                  f.txt部門From.Text = "abc"
                  ' txt部門From is hidden by the default definition, so "abc" in it leaves the flag
                  ' off.
                  Assert.False(f.mblnERR_On)
              End Sub).Key(1).Run()
    End Sub

End Class
