''' <summary>F8 ＣＳＶ and the query under it: conditions, status SELECTs, options and refusals.</summary>
Public Class CsvTests
    ''' <summary>
    ''' The CSV files are read back as Shift_JIS, so the Japanese headings and names compare as
    ''' written.
    ''' </summary>
    Private Shared ReadOnly SJIS As Text.Encoding = Text.Encoding.GetEncoding("Shift_JIS")
    ''' <summary>
    ''' xUnit makes a new instance for each test, so each test gets its own folder and file names
    ''' never clash between tests.
    ''' </summary>
    Private ReadOnly mDir As String = Path.Combine(Path.GetTempPath(), "SY0763_CSV_" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(mDir)
    End Sub

    ''' <summary>
    ''' Sets the three status boxes of the range form. Judging by the expected results below, the
    ''' first keeps orders 101 and 104, the second keeps 202 and the third keeps 203; with all three
    ''' cleared, the input is refused.
    ''' </summary>
    Private Shared Sub Boxes(ByVal bln1 As Boolean, ByVal bln2 As Boolean, ByVal bln3 As Boolean)
        Script.Range.chk1_1.Checked = bln1
        Script.Range.chk1_2.Checked = bln2
        Script.Range.chk1_3.Checked = bln3
    End Sub

    <Fact>
    Public Sub F8WritesTheOrdersToAShiftJisCsv()
        Script.Settings()
        Orders.Insert()
        Dim strFile As String = Path.Combine(mDir, "前受.csv")
        Dim s As New Script
        ' The first F8 saves to strFile and reports success. The second F8 waits until the save
        ' dialog is on top and checks that it opens in the folder of the last save. A .txt name is
        ' then refused, and F1 ends the program.
        s.Act(Sub() Boxes(True, True, True)).Key(8).Save(strFile) _
         .Act(Sub() Assert.Equal("ＣＳＶファイル作成が終了しました。", Script.Range.CntFP.mcntFPstrMsg)) _
         .Key(8).Step(Function() Script.TopForm().GetType.Name = "DialogForm", Sub() Assert.Equal(mDir, gobjCommDB.mstrCSV_Write_Path)) _
         .Save(Path.Combine(mDir, "前受.txt")) _
         .Act(Sub() Assert.Equal("ファイル名の拡張子は .csv にしてください。", Script.Range.CntFP.mcntFPstrMsg)).Key(1).Run()
        ' The refused name must leave no file behind.
        Assert.False(File.Exists(Path.Combine(mDir, "前受.txt")))
        ' The folder of the last save is kept in the settings file under XmlCSV_WRITE_PATHLast.
        Assert.Contains("<XmlCSV_WRITE_PATHLast>" & mDir & "</XmlCSV_WRITE_PATHLast>", File.ReadAllText(Script.SettingsFile))
        Dim T As String = Orders.Today
        ' The file has a title line with the program ID, a blank line, the heading, then one line
        ' per slip line: two lines each for 101, 203 and 202. Order 104 is outside the default
        ' date range and is absent. Totals are quantity times price: 2 × 500 = 1000 and 2 × 300 =
        ' 600 on 101-1, 3 × 150 = 450 on 203-2, and 4 × 200 = 800 on 202-1. Phone numbers are
        ' written as ="..." so a spreadsheet keeps the leading zero.
        Assert.Equal({"売上モニター(SY0763)", "",
                      "伝票日付,時刻,Reg,伝票番号,区分,得意先,担当者,行,商品コード,仕入先,部門,名　称,数量,原単価,売単価,値引,売上合計,税抜売上,原価合計" & New String(","c, 12) & "備考",
                      "10,本店," & T & ",143059,1,101,取置中,ヤマダ(123),=""0312345678"",7,佐藤,B101,0,夕方,10,本店,1,4901,牛乳,55,3,2,300,500,0,1000,909,600,4000,6000,メモ1",
                      "10,本店," & T & ",143059,1,101,取置中,ヤマダ(123),=""0312345678"",7,佐藤,B101,0,夕方,10,本店,2,0,食品,0,3,1,100,200,20,180,180,100,4000,6000,メモ1",
                      "20,駅前店," & T & ",100000,1,203,取消済み,タナカ(456),=""0900"",9,高橋,,0,,20,駅前店,1,4902,パン,56,3,1,100,150,0,150,150,100,0,3000,",
                      "20,駅前店," & T & ",100000,1,203,取消済み,タナカ(456),=""0900"",9,高橋,,0,,20,駅前店,2,4902,パン,56,3,3,100,150,0,450,450,300,0,3000,",
                      "20,駅前店," & T & ",90500,2,202,引渡済み,一般,="""",8,鈴木,B202," & T & ",,20,駅前店,1,4903,未登録,57,3,4,100,200,0,800,800,400,5000,2500,",
                      "20,駅前店," & T & ",90500,2,202,引渡済み,一般,="""",8,鈴木,B202," & T & ",,20,駅前店,2,0,食品,0,3,1,0,100,0,100,100,0,5000,2500,"},
                     File.ReadAllLines(strFile, SJIS))
    End Sub

    <Fact>
    Public Sub EachConditionAndStatusBoxNarrowsTheOrders()
        Script.Settings()
        Orders.Insert()
        Dim found As New List(Of String)
        Dim s As New Script
        ' Each query keeps the conditions left by the queries before it, sets its own, presses F8
        ' and cancels the save dialog with Save(Nothing). It then records the order lines found,
        ' as slip-line pairs.
        Dim query = Sub(conditions As Action)
                        s.Act(conditions).Key(8).Save(Nothing).Act(Sub()
                                                                        Assert.Equal("処理を中止しました。", Script.Range.CntFP.mcntFPstrMsg)
                                                                        found.Add(Orders.Found())
                                                                    End Sub)
                    End Sub
        ' All three status boxes on the default ranges give 101, 203 and 202, but not 104.
        query(Sub() Boxes(True, True, True))
        query(Sub()
                  Script.Range.txt店舗From.Text = "20"
                  Script.Range.txt店舗To.Text = "20"
              End Sub)
        ' The store To is still 20 from the previous query, so 11 to 20 finds the same orders as
        ' 20 to 20.
        query(Sub() Script.Range.txt店舗From.Text = "11")
        ' Stores 10 to 15 leave only store 10's order 101.
        query(Sub()
                  Script.Range.txt店舗From.Text = "10"
                  Script.Range.txt店舗To.Text = "15"
              End Sub)
        ' The range runs from three months back to the day before one month back; only the older
        ' order 104 lies in it.
        query(Sub()
                  Script.Range.txt店舗From.Text = "0"
                  Script.Range.txt店舗To.Text = "99999"
                  Script.Range.txt日付From.Text = Format(Now.AddMonths(-3), "yyyy/MM/dd")
                  Script.Range.txt日付To.Text = Format(Now.AddMonths(-1).AddDays(-1), "yyyy/MM/dd")
              End Sub)
        ' The date From stays three months back, so 104 and the register-2 order 202 both pass.
        query(Sub()
                  Script.Range.txt日付To.Text = Format(Now, "yyyy/MM/dd")
                  Script.Range.txtレジFrom.Text = "2"
                  Script.Range.txtレジTo.Text = "2"
              End Sub)
        ' Customers 123 to 456 keep ヤマダ(123)'s order 101 and タナカ(456)'s order 203.
        query(Sub()
                  Script.Range.txtレジFrom.Text = "0"
                  Script.Range.txtレジTo.Text = "9999"
                  Script.Range.txt得意先From.Text = "123"
                  Script.Range.txt得意先To.Text = "456"
              End Sub)
        ' The customer To stays at 456; only order 202 has staff member 8.
        query(Sub()
                  Script.Range.txt得意先From.Text = "0"
                  Script.Range.txt担当者From.Text = "8"
                  Script.Range.txt担当者To.Text = "8"
              End Sub)
        ' The staff To stays at 8 here and in the queries below.
        query(Sub()
                  Script.Range.txt担当者From.Text = "0"
                  Boxes(True, False, False)
              End Sub)
        query(Sub() Boxes(False, True, False))
        query(Sub() Boxes(True, False, True))
        s.Key(1).Run()
        Assert.Equal({"101-1 101-2 203-1 203-2 202-1 202-2",
                      "203-1 203-2 202-1 202-2",
                      "203-1 203-2 202-1 202-2",
                      "101-1 101-2",
                      "104-1",
                      "104-1 202-1 202-2",
                      "101-1 101-2 203-1 203-2",
                      "202-1 202-2",
                      "101-1 101-2 104-1",
                      "202-1 202-2",
                      "101-1 101-2 104-1 203-1 203-2"}, found)
    End Sub

    <Fact>
    Public Sub AStoreOtherThan99999FixesTheStore()
        ' With Xml処理店舗 set to 20, the typed store range of 10 to 10 is overridden, and only store
        ' 20's orders 203 and 202 are found.
        Script.Settings("Xml処理店舗", "20")
        Orders.Insert()
        Dim s As New Script
        s.Act(Sub()
                  Boxes(True, True, True)
                  Script.Range.txt店舗From.Text = "10"
                  Script.Range.txt店舗To.Text = "10"
              End Sub).Key(8).Save(Nothing).Act(Sub() Assert.Equal("203-1 203-2 202-1 202-2", Orders.Found())).Key(1).Run()
    End Sub

    <Fact>
    Public Sub EOSCDAddsAColumnAndCostDisplayOffEmptiesTheCosts()
        Script.Settings("Xml下代表示", "0")
        ' The SNAME row 999/73 with value 1 turns on the EOSCD column, and the EOSCD row supplies
        ' 777 for item 4901.
        Orders.Insert("INSERT INTO SNAME VALUES (1, 999, 73, 'EOSCD', 1)", "INSERT INTO EOSCD VALUES (1, 10, 55, 4901, 777)")
        Dim strFile As String = Path.Combine(mDir, "eos.csv")
        Dim s As New Script
        s.Key(8).Save(strFile).Key(1).Run()
        Dim lines = File.ReadAllLines(strFile, SJIS)
        ' The heading stands at the place of the code in the data lines, after NM.
        Assert.Equal(19, Array.IndexOf(lines(2).Split(","c), "EOSCD "))
        ' Compared with the F8 test's line, 777 is added after 牛乳, and the unit cost 300 and cost
        ' total 600 are empty because Xml下代表示 is 0.
        Assert.Equal("10,本店," & Orders.Today & ",143059,1,101,取置中,ヤマダ(123),=""0312345678"",7,佐藤,B101,0,夕方,10,本店,1,4901,牛乳,777,55,3,2,,500,0,1000,909,,4000,6000,メモ1", lines(3))
        ' The item-0 line gets 0 in the EOSCD column and an empty unit cost.
        Assert.Contains(",2,0,食品,0,0,3,1,,200,", lines(4))
    End Sub

    <Fact>
    Public Sub OrdersSharingASlipNumberKeepTheirOwnLines()
        Script.Settings()
        ' Yesterday as yyyyMMdd, the same form in which the slip dates are inserted and compared.
        Dim Y As String = Format(Now.AddDays(-1), "yyyyMMdd")
        ' Adds two more slips numbered 101: one at store 20 today with a 13-digit customer code,
        ' and one at store 10 yesterday.
        Orders.Insert("INSERT INTO REQODR (KAISYA, S_DATE, TENPO, REGNO, DENP, ORDERSTAT, KYAKU, NM, DDATE, OTENPO, OTIME, OTANTO, RTENPO) VALUES " &
                      "(1, " & Orders.Today & ", 20, 1, 101, 1, 1234567890123, 'オオタ', " & Orders.Today & ", 20, 150000, 8, 20), (1, " & Y & ", 10, 1, 101, 1, 5, 'キムラ', " & Y & ", 10, 110000, 7, 10)",
                      "INSERT INTO TRTZM (KAISYA, S_DATE, TENPO, REGNO, DENP, GYO, JAN, MKUBN, PACKFLAG) VALUES (1, " & Orders.Today & ", 20, 1, 101, 1, 4902, 0, 0), (1, " & Y & ", 10, 1, 101, 1, 4903, 0, 0)")
        Dim strFile As String = Path.Combine(mDir, "denp.csv")
        Dim s As New Script
        s.Key(8).Save(strFile).Key(1).Run()
        ' The three lines before the data are skipped, and field 5 is the slip number.
        Dim lines = File.ReadAllLines(strFile, SJIS).Skip(3).Select(Function(l) l.Split(","c)).Where(Function(f) f(5) = "101")
        ' Fields 0, 2, 7, 16 and 17 are store, date, customer, line and item code, sorted
        ' ordinally because the CSV order is not asserted. Each of the three slips numbered 101
        ' keeps its own customer and lines, and the 13-digit code is written in full.
        Assert.Equal({"10 " & Y & " キムラ(5) 1 4903", "10 " & Orders.Today & " ヤマダ(123) 1 4901", "10 " & Orders.Today & " ヤマダ(123) 2 0", "20 " & Orders.Today & " オオタ(1234567890123) 1 4902"},
                     lines.Select(Function(f) String.Join(" ", f(0), f(2), f(7), f(16), f(17))).OrderBy(Function(l) l, StringComparer.Ordinal))
    End Sub

    <Fact>
    Public Sub AFailedQueryIsLoggedAndFindsNothing()
        Script.Settings("XmlLOG_PATH", mDir)
        ' Renaming BUMON's NM column makes the CSV query fail where it reads G3.NM.
        Orders.Insert("ALTER TABLE BUMON RENAME COLUMN NM TO NM_X")
        Dim s As New Script
        Try
            s.Key(8).Answer().Key(1).Run()
        Finally
            ' Restored in Finally because the tests share the database and run one after another.
            Script.Data("ALTER TABLE BUMON RENAME COLUMN NM_X TO NM")
        End Try
        ' A failed query shows only the no-data message to the user.
        Assert.Equal({"該当するデータがありません。"}, s.Messages)
        ' The log is named ERR_ plus today's date and holds the text of the failed SQL.
        Assert.Contains("ELSE NVL(G3.NM, '未登録')", File.ReadAllText(Path.Combine(mDir, "ERR_" & Orders.Today & ".log"), SJIS))
    End Sub

    <Fact>
    Public Sub RefusalsShowTheirMessages()
        Script.Settings()
        Orders.Insert()
        Dim s As New Script
        ' Having no status box checked is refused as an input error.
        s.Act(Sub() Boxes(False, False, False)).Key(8) _
         .Act(Sub()
                  Assert.Equal("入力条件に誤りがあります。", Script.Range.CntFP.mcntFPstrMsg)
                  Boxes(True, False, False)
                  ' A store range whose From is greater than its To is refused in the same way.
                  Script.Range.txt店舗From.Text = "30"
                  Script.Range.txt店舗To.Text = "20"
                  ' Cleared so the next assert sees a new message, not the one left by the first
                  ' refusal.
                  Script.Range.CntFP.mcntFPstrMsg = ""
              End Sub).Key(8) _
         .Act(Sub()
                  Assert.Equal("入力条件に誤りがあります。", Script.Range.CntFP.mcntFPstrMsg)
                  ' Stores 30 to 40 form a valid range with no orders, so the query runs. The
                  ' no-data message is answered, and focus returns to the store From box.
                  Script.Range.txt店舗From.Text = "30"
                  Script.Range.txt店舗To.Text = "40"
              End Sub).Key(8).Answer() _
         .Act(Sub() Assert.Same(Script.Range.txt店舗From, Script.Range.ActiveControl)).Key(1).Run()
        Assert.Equal({"該当するデータがありません。"}, s.Messages)
    End Sub
End Class
