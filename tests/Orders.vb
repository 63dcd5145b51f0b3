''' <summary>
''' Orders in two stores: 101 (store 10, register 1, status 1), 202 (store 20, register 2, status 2),
''' 203 (store 20, register 1, status 3), each with two lines, and 104 (store 10, register 2, status 1)
''' dated two months back; payments for 101 (TRTZT) and 202 (URTZT).
''' </summary>
Public Module Orders
    ''' <summary>
    ''' Stored as yyyyMMdd text and spliced unquoted into the SQL below, so each date goes in as a
    ''' plain number, such as S_DATE, DDATE and the RDATE of order 202.
    ''' </summary>
    Public ReadOnly Today As String = Format(Now, "yyyyMMdd")
    ''' <summary>
    ''' Two months back lies before the default date range, which starts one month back, so order
    ''' 104 never appears in the default report even though its status box, 取置中, is checked by
    ''' default.
    ''' </summary>
    Public ReadOnly Old As String = Format(Now.AddMonths(-2), "yyyyMMdd")

    ''' <summary>
    ''' Script.Data truncates every table first, so each call starts from this fixed data set. The
    ''' extra statements run after the defaults, so a test can add rows or UPDATE the orders
    ''' inserted here.
    ''' </summary>
    Public Sub Insert(ParamArray more() As String)
        ' RDATE is 0 for orders 101, 203 and 104 and today for 202. OTOTAL is what the report's 残高
        ' is taken from: 10000 for 101 less its 4,000 paid leaves 6,000.
        Dim strOrder As String = "INSERT INTO REQODR (KAISYA, S_DATE, TENPO, REGNO, DENP, ORDERSTAT, KYAKU, NM, TEL, DDATE, OTENPO, OTIME, OTANTO, RTENPO, RDATE, RETIME, OTOTAL, MEMO1, BARCODE) VALUES "
        ' TRTZM and URTZM share this column list. Order 202's lines go to URTZM and the others to
        ' TRTZM. A line with JAN 0 prints the 部門 name 食品, and JAN 4903 has no SYOHN row, so it
        ' prints 未登録.
        Dim strLine As String = " (KAISYA, S_DATE, TENPO, REGNO, DENP, GYO, JAN, SIIRE, BUMON, KOSU, DKIN, DKINS, UKIN, UKINS, NEBKS, URKEI, URKEIS, DKEIS, MKUBN, PACKFLAG) VALUES "
        ' The masters come first, then the order heads, then their lines and payments, all in one
        ' Script.Data call.
        Script.Data({
            "INSERT INTO TENPO VALUES (1, 10, '本店'), (1, 20, '駅前店')",
            "INSERT INTO TANTO VALUES (1, 7, '佐藤'), (1, 8, '鈴木'), (1, 9, '高橋')",
            "INSERT INTO SYOHN VALUES (1, 10, 4901, '牛乳'), (1, 20, 4902, 'パン')",
            "INSERT INTO BUMON VALUES (1, 3, '食品')",
            strOrder & "(1, " & Today & ", 10, 1, 101, 1, 123, 'ヤマダ', '0312345678', " & Today & ", 10, 143059, 7, 10, 0, '夕方', 10000, 'メモ1', 'B101')," &
                       "(1, " & Today & ", 20, 2, 202, 2, 0, '一般', '', " & Today & ", 20, 90500, 8, 20, " & Today & ", '', 8000, '', 'B202')," &
                       "(1, " & Today & ", 20, 1, 203, 3, 456, 'タナカ', '0900', " & Today & ", 20, 100000, 9, 20, 0, '', 3000, '', '')," &
                       "(1, " & Old & ", 10, 2, 104, 1, 789, 'キムラ', '', " & Old & ", 10, 110000, 7, 10, 0, '', 500, '', '')",
            "INSERT INTO TRTZM" & strLine & "(1, " & Today & ", 10, 1, 101, 1, 4901, 55, 3, 2, 300, 300, 500, 500, 0, 909, 1000, 600, 0, 0)," &
                                            "(1, " & Today & ", 10, 1, 101, 2, 0, 0, 3, 1, 100, 100, 200, 200, 20, 180, 180, 100, 1, 3)," &
                                            "(1, " & Today & ", 20, 1, 203, 1, 4902, 56, 3, 1, 100, 100, 150, 150, 0, 150, 150, 100, 0, 0)," &
                                            "(1, " & Today & ", 20, 1, 203, 2, 4902, 56, 3, 3, 100, 100, 150, 150, 0, 450, 450, 300, 0, 0)," &
                                            "(1, " & Old & ", 10, 2, 104, 1, 4901, 55, 3, 1, 300, 300, 500, 500, 0, 500, 500, 300, 0, 0)",
            "INSERT INTO URTZM" & strLine & "(1, " & Today & ", 20, 2, 202, 1, 4903, 57, 3, 4, 100, 100, 200, 200, 0, 800, 800, 400, 0, 0)," &
                                            "(1, " & Today & ", 20, 2, 202, 2, 0, 0, 3, 1, 0, 0, 100, 100, 0, 100, 100, 0, 0, 0)",
            "INSERT INTO TRTZT VALUES (1, " & Today & ", 10, 1, 101, 1, 70, 3000), (1, " & Today & ", 10, 1, 101, 2, 70, 1000), (1, " & Today & ", 10, 1, 101, 3, 70, 99)",
            "INSERT INTO URTZT VALUES (1, " & Today & ", 20, 2, 202, 1, 1, 5000), (1, " & Today & ", 20, 2, 202, 2, 2, 500), (1, " & Today & ", 20, 2, 202, 1, 11, 77)"}.Concat(more).ToArray())
    End Sub

    ''' <summary>The slips of gDBTableM with their line numbers, in its order: "101-1 101-2 …".</summary>
    Public Function Found() As String
        ' Reads gDBTableM as the program left it after its last query, so call it only after a
        ' search has filled that table.
        Return String.Join(" ", gDBTableM.Rows.Cast(Of DataRow)().Select(Function(r) r("DENP").ToString & "-" & r("GYO").ToString))
    End Function
End Module
