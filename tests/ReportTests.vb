Imports System.Text.RegularExpressions

''' <summary>F5 表示, F6 即印字, F7 ＰＤＦ: RptSY0763_Out through mFrmRptPrint on the report stand-in.</summary>
Public Class ReportTests
    ''' <summary>
    ''' Today's date in the report's yyyy/MM/dd form, for the slip date lines and the end of the 処理日
    ''' range.
    ''' </summary>
    Private Shared ReadOnly D As String = Format(Now, "yyyy/MM/dd")

    ''' <summary>The document's lines with their spaces folded; the print time is cut to its date.</summary>
    Private Shared Function Fold(ByVal lines As IEnumerable(Of String)) As String()
        ' Runs of spaces become one space and the line is trimmed. On the 印字日時 line, everything
        ' after the first token following the colon is dropped, so "印字日時 : X 10:15:00" folds to
        ' "印字日時 : X". This keeps a print from one second from failing to match Expected.
        Return lines.Select(Function(l) Regex.Replace(Regex.Replace(l, " +", " ").Trim(), "(印字日時 : \S+) .*", "$1")).ToArray()
    End Function

    ''' <summary>What F5 shows for stores 10 and 20 with boxes 取置中 and 引渡済み.</summary>
    Private Shared ReadOnly Expected As String() = {
        "PGMID: SY0763 Ver: Ver 1.0.0.0 売上モニター SEQ: 0 頁: 総頁:",
        "印字日時 : " & Format(Now, "yyyy年MM月dd日"),
        "売上店舗: 0 ～ 99999",
        "処理日: " & Format(Now.AddMonths(-1), "yyyy/MM/dd") & " ～ " & D,
        "顧客: 0 ～ 9999999999999",
        "取引区分 : 1 ～ 2",
        "レジ番号 : 0 ～ 9999",
        "伝票番号 : 0 ～ 9999999",
        "テンダー: 1 ～ 10",
        "区分選択: 取置中 引渡済み",
        "店舗 伝票日付 時刻 Reg 伝票番号 区分 得意先 担当者 行",
        "商品コード 仕入先 部門 名　称 数量 原単価 売単価 値引 売上合計 税抜売上 原価合計",
        "10 本店",
        D & " 14:30 1 101 取置中 ヤマダ(123) 0312345678 7 佐藤 B101",
        "指定なし 夕方 10 本店 メモ1",
        "1 4901 55 3 牛乳 2 300 500 0 1,000 909 600",
        "2 0 3 食品 1 100 200 20 180 180 100",
        "入金額: 4,000 残高: 6,000",
        "20 駅前店",
        D & " 09:05 2 202 引渡済み 一般 8 鈴木 B202",
        D & " 20 駅前店",
        "1 4903 57 3 未登録 4 100 200 0 800 800 400",
        "2 0 3 食品 1 0 100 0 100 100 0",
        "入金額: 5,000 残高: 2,500"}

    ''' <summary>
    ''' chk1_1 (取置中) is checked by default, and checking chk1_2 adds 引渡済み. That shows 101 (status 1)
    ''' and 202 (status 2), while 203 (status 3) and the old 104 stay out.
    ''' </summary>
    <Fact>
    Public Sub F5ShowsTheReportInTheViewer()
        ' Settings deletes the screen definition, so every run starts from the default one the
        ' program writes.
        Script.Settings()
        Orders.Insert()
        ' The viewer's text has to be captured inside the Report step, because that step closes
        ' the window right after.
        Dim lines As String() = Nothing
        Dim s As New Script
        ' Key(1) closes the range form, which lets Main return so that Run can finish and check
        ' that every step was played.
        s.Act(Sub() Script.Range.chk1_2.Checked = True).Key(5).Report(Sub(f) lines = Fold(f.Viewer1.Text.Split({vbCrLf}, StringSplitOptions.None))).Key(1).Run()
        Assert.Equal(Expected, lines)
    End Sub

    ''' <summary>By key and by click, the report window closes itself once printed and the range form takes keys again.</summary>
    <Fact>
    Public Sub F6PrintsTheReportByKeyAndByClick()
        ' Prints twice: first by F6 sent through the X server, then by a button click. Each print
        ' must leave the same text and hide the report window.
        Script.Settings()
        Orders.Insert()
        ' The print output is read back from this file, and it is deleted first so that a stale
        ' file cannot satisfy the check.
        Dim strPrinter As String = Path.Combine(Path.GetTempPath(), "SY0763_PRINTER", "default.txt")
        File.Delete(strPrinter)
        Dim s As New Script
        s.Act(Sub() Script.Range.chk1_2.Checked = True).Press(6) _
         .Step(Function() Script.Range.CntFP.mcntFPstrMsg = "印刷が終了しました。",
               Sub()
                   ' By the time the done message shows, no report window may still be visible.
                   Assert.False(Application.OpenForms.OfType(Of mFrmRptPrint)().Any(Function(f) f.Visible))
                   Assert.Equal(Expected, Fold(File.ReadAllLines(strPrinter)))
                   ' Deleting the file here means the check after Run can only pass if the second,
                   ' clicked print writes it again.
                   File.Delete(strPrinter)
               End Sub).Key(6) _
         .Act(Sub() Assert.Equal("印刷が終了しました。", Script.Range.CntFP.mcntFPstrMsg)).Press(1).Run()
        ' This is the file written by the clicked F6.
        Assert.Equal(Expected, Fold(File.ReadAllLines(strPrinter)))
        ' The F1 pressed through the X server has closed the range form and cleared the global.
        Assert.Null(gFrmプリント範囲)
    End Sub

    ''' <summary>F7 by key: the report window closes itself once exported and the range form is back in front.</summary>
    <Fact>
    Public Sub F7ExportsToTheChosenFile()
        ' Walks F7 through three save-dialog answers: a .pdf name, cancel, and a .txt name.
        Script.Settings()
        Orders.Insert()
        Dim strDir As String = Path.Combine(Path.GetTempPath(), "SY0763_PDF_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(strDir)
        ' The status line is noted at four points: while the dialog is open, and after each of the
        ' three answers.
        Dim messages As New List(Of String)
        Dim s As New Script
        s.Act(Sub() Script.Range.chk1_2.Checked = True).Press(7) _
         .Step(Function() Script.TopForm().GetType.Name = "DialogForm", Sub() messages.Add(Script.Range.CntFP.mcntFPstrMsg)) _
         .Save(Path.Combine(strDir, "前受.pdf")) _
         .Act(Sub() messages.Add(Script.Range.CntFP.mcntFPstrMsg)) _
         .Key(7).Save(Nothing).Act(Sub() messages.Add(Script.Range.CntFP.mcntFPstrMsg)) _
         .Key(7).Save(Path.Combine(strDir, "前受.txt")).Act(Sub() messages.Add(Script.Range.CntFP.mcntFPstrMsg)) _
         .Key(1).Run()
        ' The .txt name is refused with the extension message, so no file is written for it.
        Assert.Equal({"ＰＤＦファイルの出力先を指定してください。", "ＰＤＦファイルを作成します。", "処理を中止しました。", "ファイル名の拡張子は .pdf にしてください。"}, messages)
        ' The PDF file is read back as text lines and folded, so its content must equal the F5
        ' view.
        Assert.Equal(Expected, Fold(File.ReadAllLines(Path.Combine(strDir, "前受.pdf"))))
        Assert.False(File.Exists(Path.Combine(strDir, "前受.txt")))
    End Sub

    ''' <summary>
    ''' Covers two refusals: with no status box checked, F5 only sets an error message; with a store
    ''' range that starts at 30, above stores 10 and 20, F6 and F7 each raise a message box.
    ''' </summary>
    <Fact>
    Public Sub NoStatusBoxOrNothingFoundOpensNoReport()
        Script.Settings()
        Orders.Insert()
        Dim s As New Script
        s.Act(Sub() Script.Range.chk1_1.Checked = False).Key(5) _
         .Act(Sub()
                  ' The refusal goes to the status line and opens no report or message box.
                  Assert.Equal("入力条件に誤りがあります。", Script.Range.CntFP.mcntFPstrMsg)
                  Script.Range.chk1_1.Checked = True
                  ' From 30 to the default 99999 matches no order, because the orders are in
                  ' stores 10 and 20.
                  Script.Range.txt店舗From.Text = "30"
              End Sub).Key(6).Answer() _
         .Act(Sub() Assert.Equal("", Script.Range.CntFP.mcntFPstrMsg)).Key(7).Answer().Key(1).Run()
        ' One message comes from F6 and one from F7, and each box is answered before the next key.
        Assert.Equal({"該当するデータがありません。", "該当するデータがありません。"}, s.Messages)
    End Sub

    ''' <summary>
    ''' The first run only makes the program write its default definition. The second runs against
    ''' the edited copy.
    ''' </summary>
    <Fact>
    Public Sub SwitchesOfTheSettingsAndTheDefinitionShapeTheReport()
        ' The settings turn Xml下代表示 to 0 and XmlTotalPage to 1.
        Script.Settings("Xml下代表示", "0", "XmlTotalPage", "1")
        ' The SNAME row with option 73 set to 1 turns on the EOSCD lookup, and the EOSCD row maps
        ' 4901 to 777. The 13-digit KYAKU checks that the customer code prints whole.
        Orders.Insert("INSERT INTO SNAME VALUES (1, 999, 73, 'EOSCD', 1)", "INSERT INTO EOSCD VALUES (1, 10, 55, 4901, 777)", "UPDATE REQODR SET KYAKU = 1234567890123 WHERE DENP = 101")
        Dim s As New Script
        s.Key(1).Run()
        Dim sjis = Text.Encoding.GetEncoding("Shift_JIS")
        ' The definition is read and written back in Shift_JIS. Two flags change: the 取引区分 row's
        ' last field goes from 1 to 0, and the 売上店舗 row's code goes from 0001 to 0011.
        File.WriteAllText(Script.DefinitionFile, File.ReadAllText(Script.DefinitionFile, sjis).Replace("1:売上 2:返品　　　　 ,000000001", "1:売上 2:返品　　　　 ,000000000").Replace("売上店舗*:     ,0001", "売上店舗*:     ,0011"), sjis)
        Dim lines As String() = Nothing
        s = New Script
        ' Only chk1_1 is checked by default, so only order 101 is listed; the third slip of this
        ' report is its first line.
        s.Key(5).Report(Sub(f) lines = Fold(f.Viewer1.Document.Lines)).Key(1).Run()
        ' Compared with Expected, the header loses "頁:" and keeps "総頁:".
        Assert.Equal("PGMID: SY0763 Ver: Ver 1.0.0.0 売上モニター SEQ: 0 総頁:", lines(0))
        Assert.Equal("売上店舗: 自由選択", lines(2))
        ' With the flag set to 0, the 取引区分 line keeps only its From value, 1.
        Assert.Equal("取引区分 : 1", lines(5))
        Assert.Contains(" ヤマダ(1234567890123) ", lines(13))
        ' lblH15 goes with DKINS: header A of the default definition names it 売単価.
        Assert.Equal("商品コード 仕入先 部門 名　称 数量 原単価 値引 売上合計 税抜売上 原価合計", lines(11))
        ' Against Expected, 777 follows 4901 from the EOSCD lookup, and the 原単価 300 and 原価合計 600
        ' columns are gone.
        Assert.Equal({"1 4901 777 55 3 牛乳 2 500 0 1,000 909", "2 0 3 食品 1 200 20 180 180"}, lines.Skip(15).Take(2))
    End Sub
End Class
