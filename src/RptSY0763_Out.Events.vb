' Feeds an ActiveReports report from the global DataTable gDBTableM and lays out its header from
' settings and the print-range form. DataInitialize runs first: it places optional columns, fills
' the search-condition labels through sub検索条件設定処理, registers the unbound fields and sets the fixed
' header values. FetchData is then called once per record and copies row mintI of gDBTableM into
' formatted fields until mintDetailMax rows have been read. The Format handlers add a nested
' bookmark for each detail and stripe detail rows through mintDetailCnt, which the slip header,
' slip footer and store footer reset. The condition helpers build a small DataTable of the
' selected conditions, sort it by POSY, and copy the first seven rows into the lbl1 to lbl7 label
' sets.
Imports clsCommDB = clsCommDB.clsCommDB
Imports clsSYOHN = clsSYOHN.clsSYOHN
Imports clsTANTO = clsTANTO.clsTANTO
Imports clsSNAME = clsSNAME.clsSNAME
Imports cls共通処理 = cls共通処理.cls共通処理.cls共通処理
Imports frmMASTER_GET = frmMASTER_GET.frmMASTER_GET
Imports Frmプリント範囲 = Frmプリント範囲.Frmプリント範囲

Partial Public Class RptSY0763_Out
    ''' <summary>
    ''' Runs before the first FetchData. The ini flags only change layout and visibility here. The
    ''' fields must be registered before the header values near the end are assigned, and FetchData
    ''' writes into those same names.
    ''' </summary>
    Private Sub RptSY0763_Out_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DataInitialize

        ' With gintIniTotalPage = 1, txtTotalPage sums across the whole report
        ' (SummaryRunning.All), txtPage and Label5 are hidden, and Label6 moves to Left 9.66. Any
        ' other value keeps the designer layout.
        If gintIniTotalPage = 1 Then
            Me.Label6.Left = 9.66
            Me.txtTotalPage.SummaryRunning = DataDynamics.ActiveReports.SummaryRunning.All
            Me.txtPage.Visible = False
            Me.Label5.Visible = False
        End If

        If gintIni下代表示 = 0 Then
            ' Applies only when gintIni下代表示 is 0. lblH15 and lblH20 still get their text later in
            ' sub検索条件設定処理, but they stay hidden, so that text does not print under this setting.
            Me.lblH15.Visible = False
            Me.lblH20.Visible = False
            Me.lblDKINS.Visible = False
            Me.lblDKEIS.Visible = False

        End If
        'Add 2011/03/15 EOSCD
        If gintEOSCD = 1 Then
            ' Each header label shares its Left with the detail control under it (lblH9 with
            ' lblGYO, lblH10 with lblJAN), so the columns stay aligned in both branches. With the
            ' EOS column shown, both pairs move left by roughly 0.7 (2.008 to 1.299, 2.341 to
            ' 1.614) and lblEOSCD becomes visible. FetchData fills EOSCD only under the same
            ' gintEOSCD = 1 test.
            Me.lblH9.Left = 1.299
            Me.lblH10.Left = 1.614
            Me.lblEOSCD.Visible = True
            Me.lblGYO.Left = 1.299
            Me.lblJAN.Left = 1.614
        Else
            Me.lblH9.Left = 2.008
            Me.lblH10.Left = 2.341
            Me.lblEOSCD.Visible = False
            Me.lblGYO.Left = 2.008
            Me.lblJAN.Left = 2.341
        End If
        '検索条件設定処理
        Call sub検索条件設定処理()

        ' Both group footers are forced visible on every run, whatever the designer setting is.
        ' Each footer's Format handler resets the stripe counter.
        GrpFDENP.Visible = True
        GrpFTENPO.Visible = True

        ' Registers every unbound field before any value is assigned. FetchData and the header
        ' assignments below refer to these fields only by name, so a field renamed here must also
        ' be renamed there.
        Me.Fields.Add("PGMID")
        Me.Fields.Add("VER")
        Me.Fields.Add("SEQ")
        Me.Fields.Add("DATE")
        Me.Fields.Add("TITLE")

        Me.Fields.Add("DENP_KEY")
        Me.Fields.Add("TENPO")
        Me.Fields.Add("OTENPO")
        Me.Fields.Add("OTENPO_NM")
        Me.Fields.Add("DDATE")
        Me.Fields.Add("OTIME")
        Me.Fields.Add("REGNO")
        Me.Fields.Add("DENP")
        Me.Fields.Add("STAT_NM")
        Me.Fields.Add("KYAKU_NM")
        Me.Fields.Add("TEL")
        Me.Fields.Add("OTANTO")
        Me.Fields.Add("OTANTO_NM")
        Me.Fields.Add("BARCODE")

        Me.Fields.Add("RDATE")
        Me.Fields.Add("RETIME")
        Me.Fields.Add("RTENPO")
        Me.Fields.Add("RTENPO_NM")
        Me.Fields.Add("MEMO1")

        Me.Fields.Add("GYO")
        Me.Fields.Add("EOSCD")
        Me.Fields.Add("JAN")
        Me.Fields.Add("SIIRE")
        Me.Fields.Add("BUMON")
        Me.Fields.Add("NM")
        Me.Fields.Add("KOSU")
        Me.Fields.Add("DKINS")
        Me.Fields.Add("UKINS")
        Me.Fields.Add("NEBKS")
        Me.Fields.Add("URKEIS")
        Me.Fields.Add("URKEI")
        Me.Fields.Add("DKEIS")

        Me.Fields.Add("RECEIVED")
        Me.Fields.Add("BALANCE")

        'Add 2013/03/21
        mintDetailCnt = 0
        ' Counters start fresh for this run. The mintDetailCnt = 0 above makes the first detail line
        ' white.
        mintPage = 0
        mintGyo = 0

        mbln1LinePrint = True

        ' The title, program id and version are set once here. FetchData never writes these
        ' fields, so each page prints the same values.
        Me.Fields("TITLE").Value = gHeaderTitle             'タイトル
        Me.Fields("PGMID").Value = gstrPGMID           'PGMID
        Me.Fields("VER").Value = gstrVER           'VER
        ' "#######0" prints the sequence without padding and with at least one digit, so 0 prints
        ' as "0". The print timestamp that follows is also taken once, so every page shows the
        ' moment initialization ran and not the moment the page was rendered.
        Me.Fields("SEQ").Value = Format(gobjCommDB.mintPrintSEQ_999, "#######0") '(PrintCount)
        'ADD start 2015.02.18
        Me.Fields("DATE").Value = Format(Now, "印字日時 : yyyy年MM月dd日 HH:mm:ss")
        'ADD end 2015.02.18

        gcntFP.mcntFPintPbar(0) = mintDetailMax
    End Sub
    ''' <summary>
    ''' Called by the report engine until EOF is set. Each call reads the row at index mintI and
    ''' advances mintI by one, so the rows of gDBTableM print in table order.
    ''' </summary>
    Private Sub RptSY0763_Out_FetchData(ByVal sender As Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles MyBase.FetchData

        ' Ends the report once mintI has passed the last row index. With mintDetailMax = 3,
        ' indexes 0, 1 and 2 are fetched and the fourth call sets EOF. With mintDetailMax = 0, the
        ' first call ends the report.
        If mintI > mintDetailMax - 1 Then
            eArgs.EOF = True
            Exit Sub
        End If
        ' mRow_M is a class field, so the current row stays reachable after this handler returns.
        mRow_M = gDBTableM.Rows(mintI)

        ' Both the TENPO and OTENPO fields take the OTENPO column. The DENP_KEY built below uses
        ' the row's TENPO column.
        Me.Fields("TENPO").Value = Format(mRow_M.Item("OTENPO"), "####0")
        Me.Fields("OTENPO").Value = Format(mRow_M.Item("OTENPO"), "####0")
        Me.Fields("OTENPO_NM").Value = mRow_M.Item("OTENPO_NM").ToString
        ' Builds a fixed-width slip key of 8 + 5 + 4 + 8 = 25 digits by zero-padding each part.
        ' For example, store 12, register 3 and slip 45 contribute "00012", "0003" and "00000045",
        ' so the key sorts and compares as plain text.
        Me.Fields("DENP_KEY").Value = Format(mRow_M.Item("DDATE"), "00000000") + _
                                      Format(mRow_M.Item("TENPO"), "00000") + _
                                      Format(mRow_M.Item("REGNO"), "0000") + _
                                      Format(mRow_M.Item("DENP"), "00000000")
        ' The "0000/00/00" pattern treats the slashes as literal characters, so an eight-digit
        ' number is split into groups of four, two and two digits.
        Me.Fields("DDATE").Value = Format(mRow_M.Item("DDATE"), "0000/00/00")
        ' The time is divided by 100 and truncated, which drops the last two digits. For example,
        ' 143025 becomes 1430.25, then 1430, and the "00:00" pattern prints "14:30". OTIME must be
        ' convertible by CInt.
        Me.Fields("OTIME").Value = Format(Int(CInt(mRow_M.Item("OTIME")) / 100), "00:00")
        Me.Fields("REGNO").Value = Format(mRow_M.Item("REGNO"), "###0")
        ' Prints the slip number without the zero-padding that the same value gets inside
        ' DENP_KEY.
        Me.Fields("DENP").Value = Format(mRow_M.Item("DENP"), "#######0")
        Me.Fields("STAT_NM").Value = mRow_M.Item("STAT_NM").ToString
        ' The customer code is appended in brackets only when it is above 0, so a name with code
        ' 15 prints as "name(15)". KYAKU must not be DBNull, because CLng is applied to it.
        If CLng(mRow_M.Item("KYAKU")) > 0 Then
            Me.Fields("KYAKU_NM").Value = mRow_M.Item("KYAKU_NM").ToString & "(" & _
                                                mRow_M.Item("KYAKU").ToString & ")"
        Else
            Me.Fields("KYAKU_NM").Value = mRow_M.Item("KYAKU_NM").ToString
        End If
        Me.Fields("TEL").Value = mRow_M.Item("TEL").ToString
        Me.Fields("OTANTO").Value = Format(mRow_M.Item("OTANTO"), "####0")
        Me.Fields("OTANTO_NM").Value = mRow_M.Item("OTANTO_NM")

        Me.Fields("GYO").Value = Format(mRow_M.Item("GYO"), "##0")
        ' Prints the code as a plain integer with no separators, so the numeric value carries no
        ' leading zeros.
        Me.Fields("JAN").Value = Format(mRow_M.Item("JAN"), "############0")
        ' A supplier code of 0 or less prints as blank instead of "0". CInt requires SIIRE to be
        ' non-null.
        If CInt(mRow_M.Item("SIIRE")) > 0 Then
            Me.Fields("SIIRE").Value = Format(mRow_M.Item("SIIRE"), "#####0")
        Else
            Me.Fields("SIIRE").Value = ""
        End If

        Me.Fields("BUMON").Value = Format(mRow_M.Item("BUMON"), "###0")
        '2011/03/15 ADD EOSCD
        If gintEOSCD = 1 Then
            ' The EOS code is blanked for rows whose JAN is 0. Otherwise it is printed with the
            ' "#" pattern, which also prints nothing when EOSCD itself is 0. When gintEOSCD is not
            ' 1, this fetch does not write the field at all.
            If CLng(mRow_M.Item("JAN")) = 0 Then
                Me.Fields("EOSCD").Value = ""
            Else
                Me.Fields("EOSCD").Value = Format(CLng(mRow_M.Item("EOSCD")), "#")
            End If
        End If
        Me.Fields("NM").Value = mRow_M.Item("NM").ToString
        ' The quantity and amount fields use "###,##0": 1234567 prints "1,234,567", 0 prints "0"
        ' and -500 prints "-500".
        Me.Fields("KOSU").Value = Format(mRow_M.Item("KOSU"), "###,##0")
        Me.Fields("DKINS").Value = Format(mRow_M.Item("DKINS"), "###,##0")
        Me.Fields("UKINS").Value = Format(mRow_M.Item("UKINS"), "###,##0")
        Me.Fields("NEBKS").Value = Format(mRow_M.Item("NEBKS"), "###,##0")
        Me.Fields("URKEIS").Value = Format(mRow_M.Item("URKEIS"), "###,##0")
        Me.Fields("URKEI").Value = Format(mRow_M.Item("URKEI"), "###,##0")
        Me.Fields("DKEIS").Value = Format(mRow_M.Item("DKEIS"), "###,##0")

        Me.Fields("RECEIVED").Value = Format(mRow_M.Item("RECEIVED"), "###,##0")
        Me.Fields("BALANCE").Value = Format(mRow_M.Item("BALANCE"), "###,##0")

        Me.Fields("BARCODE").Value = mRow_M.Item("BARCODE").ToString

        ' A positive RDATE is printed like DDATE. A value of 0 or less prints the text "指定なし"
        ' instead. CInt requires the column to be non-null.
        If CInt(mRow_M.Item("RDATE")) > 0 Then
            Me.Fields("RDATE").Value = Format(mRow_M.Item("RDATE"), "0000/00/00")
        Else
            Me.Fields("RDATE").Value = "指定なし"
        End If
        Me.Fields("RETIME").Value = mRow_M.Item("RETIME").ToString
        Me.Fields("RTENPO").Value = mRow_M.Item("RTENPO").ToString
        Me.Fields("RTENPO_NM").Value = mRow_M.Item("RTENPO_NM").ToString
        Me.Fields("MEMO1").Value = mRow_M.Item("MEMO1").ToString

        ' The index advances only after every field has been filled, so the next call reads the
        ' next row.
        mintI += 1
        ' Slot 1 of the progress counter receives the count fetched so far, and slot 0 holds
        ' mintDetailMax from DataInitialize. The display is refreshed once per row.
        gcntFP.mcntFPintPbar(1) = mintI
        Call gcntFP.cntsubFP_Disp(6)
        ' Setting EOF to False tells the engine that a record is ready to print.
        eArgs.EOF = False

    End Sub
    '//**************************************************************************
    '//  Name     : Detail_Format()
    '//  Param    : sender, e
    '//**************************************************************************
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
        ' The backslashes separate bookmark levels, so the report's bookmark tree nests store,
        ' sales date, register, reservation status and slip number. The path is built from the
        ' label texts at the moment this detail formats.
        Detail.AddBookmark("(店舗：" & lblTENPO.Text & ")" & lblTENPONM.Text & _
            "\" & "(売上日付：" & lblDDATE.Text & ")\" & _
            "(Reg：" & lblREGNO.Text & ")\" & _
            "(予約状況：" & lblSTAT_NM.Text & ")\" & _
            "(伝票番号：" & lblDENP.Text & ")")

        ' Alternates White and WhiteSmoke lines. Because the slip header resets mintDetailCnt to 0,
        ' the first line of every slip is white.
        If Me.mintDetailCnt Mod 2 = 0 Then
            Me.Detail.BackColor = Color.White
        Else
            Me.Detail.BackColor = Color.WhiteSmoke
        End If
        ' The counter is incremented after the colour is chosen, so the row formatted when the
        ' count is 0 is white and the next one is WhiteSmoke.
        Me.mintDetailCnt += 1
    End Sub
    '//**************************************************************************
    '//  Name     : GrpHDENP_Format()
    '//  Param    : sender, e
    '//**************************************************************************
    Private Sub GrpHDENP_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrpHDENP.Format

        ' Sets the stripe count back to 0 for the slip that starts here.
        Me.mintDetailCnt = 0
        ' Grows the slip header to 0.375 when the memo is longer than 50 characters, for example a
        ' 60-character memo; otherwise the header is 0.27. The height is set again on every
        ' header, so a short memo after a long one shrinks it back.
        If lblMEMO1.Text.Length > 50 Then
            Me.GrpHDENP.Height = 0.375
        Else
            Me.GrpHDENP.Height = 0.27
        End If

    End Sub
    '//**************************************************************************
    '//  Name     : GrpFDENP_Format()
    '//  Param    : sender, e
    '//**************************************************************************
    Private Sub GrpFDENP_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrpFDENP.Format

        ' Resets the stripe count after each slip footer as well, so row parity never carries from
        ' one slip into the next.
        Me.mintDetailCnt = 0

    End Sub
    '//**************************************************************************
    '//  Name     : GrpFTENPO_Format()
    '//  Param    : sender, e
    '//**************************************************************************
    Private Sub GrpFTENPO_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrpFTENPO.Format

        ' The store footer resets the count in the same way at each store break.
        Me.mintDetailCnt = 0

    End Sub
    '//**************************************************************************
    '//  Name     : sub検索条件設定処理()
    '//  Param    : なし
    '//**************************************************************************
    Private Sub sub検索条件設定処理()
        ' Fills the condition area of the header. It builds an empty condition table, adds one row
        ' per selected condition from the print-range form, orders the rows by POSY and maps them
        ' to label sets. It then writes the checkbox title line and the 25 column headers.
        Dim dtbTitle As New DataTable
        ' Starts at -1 because Sub検索条件格納 adds 1 before each row it adds. After n rows it holds n -
        ' 1, the last row index, which Sub検索条件設定 uses as an inclusive upper bound. With no rows it
        ' stays -1, and that loop runs zero times.
        Dim intMaxcnt As Integer
        Dim strOrderBy As String = " POSY "
        Dim dtv_DataView As DataView
        Dim dtvRowView As DataRowView
        Dim sort_dtbTitle_New As DataTable

        ' The table must be new, because its schema is added here and adding the same column names
        ' twice would fail.
        Call subdtbTitle_New_Set(dtbTitle)
        '/* 2009/05/15 条件項目件数の不具合 START
        intMaxcnt = -1
        '/* 2009/05/15 条件項目件数の不具合 END
        Call Sub検索条件格納(dtbTitle, intMaxcnt)

        ' Sorting the default view by POSY and importing its rows in view order makes each row's
        ' index equal its rank by POSY. For example, rows added with POSY 3, 1 and 2 end up at
        ' indexes 0, 1 and 2 in the order 1, 2, 3.
        dtv_DataView = dtbTitle.DefaultView

        ' Clone copies the columns and their defaults but no rows, so the sorted copy starts empty
        ' with the same schema.
        sort_dtbTitle_New = dtbTitle.Clone
        dtv_DataView.Sort = strOrderBy
        For Each dtvRowView In dtv_DataView
            sort_dtbTitle_New.ImportRow(dtvRowView.Row)
        Next
        ' The unsorted rows are discarded, and the local variable now refers to the sorted copy.
        dtbTitle.Clear()
        dtbTitle = sort_dtbTitle_New

        ' Passes the sorted rows together with the last row index counted during filling.
        Call Sub検索条件設定(dtbTitle, intMaxcnt)
        dtbTitle = Nothing

        lbl11.Visible = True

        'タイトル
        lbl11.Text = gFrmプリント範囲.gudtチェックボックス項目Data(1).mstrGbxNm.Trim & ":" & Space(10)
        ' Builds one line: the group-box name, a colon, ten spaces, then the text of each checked
        ' box in the order 1, 2, 3. Two spaces follow the first two. If only chk1_1 and chk1_3 are
        ' checked, the line is the name, ":", ten spaces, the chk1_1 text, two spaces and the
        ' chk1_3 text.
        If gFrmプリント範囲.chk1_1.Checked = True Then
            lbl11.Text += gFrmプリント範囲.chk1_1.Text & Space(2)
        End If
        If gFrmプリント範囲.chk1_2.Checked = True Then
            lbl11.Text += gFrmプリント範囲.chk1_2.Text & Space(2)
        End If
        If gFrmプリント範囲.chk1_3.Checked = True Then
            lbl11.Text += gFrmプリント範囲.chk1_3.Text
        End If

        ' All 25 header captions come from entry 1 of the header-data array, matched by number
        ' (lblH1 gets mstrHeaderNm1, and so on). Positions for lblH9 and lblH10 were already set
        ' in DataInitialize.
        Dim idx_Column As Integer = 1
        '属性
        Me.lblH1.Text = gudt帳票ヘッダー項目Data(idx_Column).mstrHeaderNm1

        Me.lblH2.Text = gudt帳票ヘッダー項目Data(idx_Column).mstrHeaderNm2

        Me.lblH3.Text = gudt帳票ヘッダー項目Data(idx_Column).mstrHeaderNm3

        Me.lblH4.Text = gudt帳票ヘッダー項目Data(idx_Column).mstrHeaderNm4
        Me.lblH5.Text = gudt帳票ヘッダー項目Data(idx_Column).mstrHeaderNm5
        Me.lblH6.Text = gudt帳票ヘッダー項目Data(idx_Column).mstrHeaderNm6
        Me.lblH7.Text = gudt帳票ヘッダー項目Data(idx_Column).mstrHeaderNm7
        Me.lblH8.Text = gudt帳票ヘッダー項目Data(idx_Column).mstrHeaderNm8
        Me.lblH9.Text = gudt帳票ヘッダー項目Data(idx_Column).mstrHeaderNm9
        Me.lblH10.Text = gudt帳票ヘッダー項目Data(idx_Column).mstrHeaderNm10
        Me.lblH11.Text = gudt帳票ヘッダー項目Data(idx_Column).mstrHeaderNm11
        Me.lblH12.Text = gudt帳票ヘッダー項目Data(idx_Column).mstrHeaderNm12
        Me.lblH13.Text = gudt帳票ヘッダー項目Data(idx_Column).mstrHeaderNm13
        Me.lblH14.Text = gudt帳票ヘッダー項目Data(idx_Column).mstrHeaderNm14
        Me.lblH15.Text = gudt帳票ヘッダー項目Data(idx_Column).mstrHeaderNm15
        Me.lblH16.Text = gudt帳票ヘッダー項目Data(idx_Column).mstrHeaderNm16
        Me.lblH17.Text = gudt帳票ヘッダー項目Data(idx_Column).mstrHeaderNm17
        Me.lblH18.Text = gudt帳票ヘッダー項目Data(idx_Column).mstrHeaderNm18
        Me.lblH19.Text = gudt帳票ヘッダー項目Data(idx_Column).mstrHeaderNm19
        Me.lblH20.Text = gudt帳票ヘッダー項目Data(idx_Column).mstrHeaderNm20
        Me.lblH21.Text = gudt帳票ヘッダー項目Data(idx_Column).mstrHeaderNm21
        Me.lblH22.Text = gudt帳票ヘッダー項目Data(idx_Column).mstrHeaderNm22
        Me.lblH23.Text = gudt帳票ヘッダー項目Data(idx_Column).mstrHeaderNm23
        Me.lblH24.Text = gudt帳票ヘッダー項目Data(idx_Column).mstrHeaderNm24
        Me.lblH25.Text = gudt帳票ヘッダー項目Data(idx_Column).mstrHeaderNm25
    End Sub
    '//**************************************************************************
    '//  Name     : subdtbTitle_New_Set()
    '//  Param    : dtbtitle
    '//**************************************************************************
    Private Sub subdtbTitle_New_Set(ByRef dtbtitle As DataTable)

        ' Adds the five condition columns to the passed table. Clear removes rows only, so a table
        ' that already has these columns would fail on the Add calls.
        dtbtitle.Clear()
        dtbtitle.Columns.Add("NAME", Type.GetType("System.String"))
        dtbtitle.Columns.Add("POSY", Type.GetType("System.Int32"))
        dtbtitle.Columns.Add("FROM", Type.GetType("System.String"))
        dtbtitle.Columns.Add("To", Type.GetType("System.String"))
        dtbtitle.Columns.Add("TOFLAG", Type.GetType("System.Int32"))

        ' These defaults fill every value a branch leaves unset. A row that never sets TOFLAG
        ' keeps 0, so its To label stays hidden in Sub検索条件設定, and CInt on the column never meets a
        ' null.
        dtbtitle.Columns("NAME").DefaultValue = ""
        dtbtitle.Columns("POSY").DefaultValue = 0
        dtbtitle.Columns("FROM").DefaultValue = ""
        dtbtitle.Columns("To").DefaultValue = ""
        dtbtitle.Columns("TOFLAG").DefaultValue = 0

    End Sub

    '//**************************************************************************
    '//  Name     : Sub検索条件格納()
    '//  Param    : dtbTitle, intJ
    '//**************************************************************************
    Private Sub Sub検索条件格納(ByRef dtbTitle As DataTable, ByRef intJ As Integer)

        Dim drowTitle As DataRow
        Dim intI As Integer = 0

        ' Walks condition slots 1 to 28 on the print-range form. Slots 24 to 26 have no Case, so
        ' they never add a row. Each row takes its POSY, its name with asterisks removed, and its
        ' From and To text from the form. intJ grows by one for each row added.
        For intI = 1 To 28

            With gFrmプリント範囲

                Select Case intI
                    Case 1  '店舗
                        ' The store slot adds a row when its flag is 1 or when gintIni処理店舗 differs
                        ' from 99999. Only in the 99999 case are TO and TOFLAG filled. Otherwise
                        ' the row keeps the defaults "" and 0, and only the From value prints.
                        If .gudt項目Data(intI).mintFlag = 1 Or gintIni処理店舗 <> 99999 Then
                            intJ = intJ + 1
                            drowTitle = dtbTitle.NewRow
                            drowTitle("POSY") = .gudt項目Data(intI).mintPosY
                            ' Every asterisk in the item name is removed before printing, so a
                            ' name "*X" prints as "X".
                            drowTitle("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            drowTitle("FROM") = gFrmプリント範囲.txt店舗From.Text

                            If gintIni処理店舗 = 99999 Then
                                ' DataRow lookup by column name ignores case when the name is
                                ' unique, so "TO" reaches the column added as "To".
                                drowTitle("TO") = gFrmプリント範囲.txt店舗To.Text
                                drowTitle("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            End If
                            dtbTitle.Rows.Add(drowTitle)
                        End If
                        ' Flag 10 or 11 adds a separate row with the fixed text "自由選択" as From, an
                        ' empty To and TOFLAG 0, so only the From text prints for it.
                        If .gudt項目Data(intI).mintFlag = 10 Or .gudt項目Data(intI).mintFlag = 11 Then
                            intJ = intJ + 1
                            drowTitle = dtbTitle.NewRow
                            drowTitle("POSY") = .gudt項目Data(intI).mintPosY
                            drowTitle("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            drowTitle("FROM") = "自由選択"
                            drowTitle("TO") = ""
                            drowTitle("TOFLAG") = 0
                            dtbTitle.Rows.Add(drowTitle)
                        End If

                    Case 2  '年月

                        ' The year-month slot is chosen by whether lbl年月 is visible on the form,
                        ' not by its flag, and its row always carries To and the item's TOFLAG.
                        If gFrmプリント範囲.lbl年月.Visible = True Then
                            intJ = intJ + 1
                            drowTitle = dtbTitle.NewRow
                            drowTitle("POSY") = .gudt項目Data(intI).mintPosY
                            drowTitle("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            drowTitle("FROM") = gFrmプリント範囲.txt年月From.Text
                            drowTitle("TO") = gFrmプリント範囲.txt年月To.Text
                            drowTitle("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            '/* 2009/06/17 .txt => .lbl へ書き換え
                            dtbTitle.Rows.Add(drowTitle)
                        End If

                    Case 3  '日付
                        If .gudt項目Data(intI).mintFlag = 1 Then
                            intJ = intJ + 1
                            drowTitle = dtbTitle.NewRow
                            drowTitle("POSY") = .gudt項目Data(intI).mintPosY
                            drowTitle("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            drowTitle("FROM") = gFrmプリント範囲.txt日付From.Text

                            ' The date slot fills To and TOFLAG only when the To box is visible on
                            ' the form. Otherwise the row keeps TOFLAG 0 and prints a single date.
                            If gFrmプリント範囲.txt日付To.Visible = True Then
                                drowTitle("TO") = gFrmプリント範囲.txt日付To.Text
                                drowTitle("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            End If
                            dtbTitle.Rows.Add(drowTitle)
                        End If
                    Case 4  '大分類
                        ' This slot and the remaining range slots use the same pattern: flag 1
                        ' adds one row with the From and To text boxes and the item's TOFLAG. Only
                        ' the store, department, supplier, maker and season slots also handle
                        ' flags 10 and 11.
                        If .gudt項目Data(intI).mintFlag = 1 Then
                            intJ = intJ + 1
                            drowTitle = dtbTitle.NewRow
                            drowTitle("POSY") = .gudt項目Data(intI).mintPosY
                            drowTitle("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            drowTitle("FROM") = gFrmプリント範囲.txt大分類From.Text
                            drowTitle("TO") = gFrmプリント範囲.txt大分類To.Text
                            drowTitle("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(drowTitle)
                        End If
                    Case 5  '分類
                        If .gudt項目Data(intI).mintFlag = 1 Then
                            intJ = intJ + 1
                            drowTitle = dtbTitle.NewRow
                            drowTitle("POSY") = .gudt項目Data(intI).mintPosY
                            drowTitle("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            drowTitle("FROM") = gFrmプリント範囲.txt分類From.Text
                            drowTitle("TO") = gFrmプリント範囲.txt分類To.Text
                            drowTitle("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(drowTitle)
                        End If

                    Case 6  '部門
                        If .gudt項目Data(intI).mintFlag = 1 Then
                            intJ = intJ + 1
                            drowTitle = dtbTitle.NewRow
                            drowTitle("POSY") = .gudt項目Data(intI).mintPosY
                            drowTitle("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            drowTitle("FROM") = gFrmプリント範囲.txt部門From.Text
                            drowTitle("TO") = gFrmプリント範囲.txt部門To.Text
                            drowTitle("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(drowTitle)
                        End If
                        If .gudt項目Data(intI).mintFlag = 10 Or .gudt項目Data(intI).mintFlag = 11 Then
                            intJ = intJ + 1
                            drowTitle = dtbTitle.NewRow
                            drowTitle("POSY") = .gudt項目Data(intI).mintPosY
                            drowTitle("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            drowTitle("FROM") = "自由選択"
                            drowTitle("TO") = ""
                            drowTitle("TOFLAG") = 0
                            dtbTitle.Rows.Add(drowTitle)
                        End If
                    Case 7  '仕入先
                        If .gudt項目Data(intI).mintFlag = 1 Then
                            intJ = intJ + 1
                            drowTitle = dtbTitle.NewRow
                            drowTitle("POSY") = .gudt項目Data(intI).mintPosY
                            drowTitle("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            drowTitle("FROM") = gFrmプリント範囲.txt仕入先From.Text
                            drowTitle("TO") = gFrmプリント範囲.txt仕入先To.Text
                            drowTitle("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(drowTitle)
                        End If
                        If .gudt項目Data(intI).mintFlag = 10 Or .gudt項目Data(intI).mintFlag = 11 Then
                            intJ = intJ + 1
                            drowTitle = dtbTitle.NewRow
                            drowTitle("POSY") = .gudt項目Data(intI).mintPosY
                            drowTitle("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            drowTitle("FROM") = "自由選択"
                            drowTitle("TO") = ""
                            drowTitle("TOFLAG") = 0
                            dtbTitle.Rows.Add(drowTitle)
                        End If
                    Case 8  'メーカー
                        If .gudt項目Data(intI).mintFlag = 1 Then
                            intJ = intJ + 1
                            drowTitle = dtbTitle.NewRow
                            drowTitle("POSY") = .gudt項目Data(intI).mintPosY
                            drowTitle("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            drowTitle("FROM") = gFrmプリント範囲.txtメーカーFrom.Text
                            drowTitle("TO") = gFrmプリント範囲.txtメーカーTo.Text
                            drowTitle("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(drowTitle)
                        End If
                        If .gudt項目Data(intI).mintFlag = 10 Or .gudt項目Data(intI).mintFlag = 11 Then
                            intJ = intJ + 1
                            drowTitle = dtbTitle.NewRow
                            drowTitle("POSY") = .gudt項目Data(intI).mintPosY
                            drowTitle("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            drowTitle("FROM") = "自由選択"
                            drowTitle("TO") = ""
                            drowTitle("TOFLAG") = 0
                            dtbTitle.Rows.Add(drowTitle)
                        End If
                    Case 9  '商品
                        If .gudt項目Data(intI).mintFlag = 1 Then
                            intJ = intJ + 1
                            drowTitle = dtbTitle.NewRow
                            drowTitle("POSY") = .gudt項目Data(intI).mintPosY
                            drowTitle("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            drowTitle("FROM") = gFrmプリント範囲.txt商品From.Text
                            drowTitle("TO") = gFrmプリント範囲.txt商品To.Text
                            drowTitle("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(drowTitle)
                        End If
                    Case 10  '得意先
                        If .gudt項目Data(intI).mintFlag = 1 Then
                            intJ = intJ + 1
                            drowTitle = dtbTitle.NewRow
                            drowTitle("POSY") = .gudt項目Data(intI).mintPosY
                            drowTitle("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            drowTitle("FROM") = gFrmプリント範囲.txt得意先From.Text
                            drowTitle("TO") = gFrmプリント範囲.txt得意先To.Text
                            drowTitle("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(drowTitle)
                        End If
                    Case 11  '担当者
                        If .gudt項目Data(intI).mintFlag = 1 Then
                            intJ = intJ + 1
                            drowTitle = dtbTitle.NewRow
                            drowTitle("POSY") = .gudt項目Data(intI).mintPosY
                            drowTitle("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            drowTitle("FROM") = gFrmプリント範囲.txt担当者From.Text
                            drowTitle("TO") = gFrmプリント範囲.txt担当者To.Text
                            drowTitle("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(drowTitle)
                        End If
                    Case 12  'クラス
                        If .gudt項目Data(intI).mintFlag = 1 Then
                            intJ = intJ + 1
                            drowTitle = dtbTitle.NewRow
                            drowTitle("POSY") = .gudt項目Data(intI).mintPosY
                            drowTitle("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            drowTitle("FROM") = gFrmプリント範囲.txtクラスFrom.Text
                            drowTitle("TO") = gFrmプリント範囲.txtクラスTo.Text
                            drowTitle("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(drowTitle)
                        End If
                    Case 13  '委託
                        If .gudt項目Data(intI).mintFlag = 1 Then
                            intJ = intJ + 1
                            drowTitle = dtbTitle.NewRow
                            drowTitle("POSY") = .gudt項目Data(intI).mintPosY
                            drowTitle("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            drowTitle("FROM") = gFrmプリント範囲.txt委託From.Text
                            drowTitle("TO") = gFrmプリント範囲.txt委託To.Text
                            drowTitle("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(drowTitle)
                        End If
                    Case 14  'レポート
                        If .gudt項目Data(intI).mintFlag = 1 Then
                            intJ = intJ + 1
                            drowTitle = dtbTitle.NewRow
                            drowTitle("POSY") = .gudt項目Data(intI).mintPosY
                            drowTitle("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            drowTitle("FROM") = gFrmプリント範囲.txtレポートFrom.Text
                            drowTitle("TO") = gFrmプリント範囲.txtレポートTo.Text
                            drowTitle("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(drowTitle)
                        End If
                    Case 15  'レジ
                        If .gudt項目Data(intI).mintFlag = 1 Then
                            intJ = intJ + 1
                            drowTitle = dtbTitle.NewRow
                            drowTitle("POSY") = .gudt項目Data(intI).mintPosY
                            drowTitle("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            drowTitle("FROM") = gFrmプリント範囲.txtレジFrom.Text
                            drowTitle("TO") = gFrmプリント範囲.txtレジTo.Text
                            drowTitle("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(drowTitle)
                        End If
                    Case 16  '品番

                        If .gudt項目Data(intI).mintFlag = 1 Then
                            intJ = intJ + 1
                            drowTitle = dtbTitle.NewRow
                            drowTitle("POSY") = .gudt項目Data(intI).mintPosY
                            drowTitle("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            drowTitle("FROM") = gFrmプリント範囲.txt品番From.Text
                            drowTitle("TO") = gFrmプリント範囲.txt品番To.Text
                            drowTitle("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(drowTitle)
                        End If
                    Case 17  'カラー
                        If .gudt項目Data(intI).mintFlag = 1 Then

                            intJ = intJ + 1
                            drowTitle = dtbTitle.NewRow
                            drowTitle("POSY") = .gudt項目Data(intI).mintPosY
                            drowTitle("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            drowTitle("FROM") = gFrmプリント範囲.txtカラーFrom.Text
                            drowTitle("TO") = gFrmプリント範囲.txtカラーTo.Text
                            drowTitle("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(drowTitle)
                        End If
                    Case 18  'サイズ
                        If .gudt項目Data(intI).mintFlag = 1 Then

                            intJ = intJ + 1
                            drowTitle = dtbTitle.NewRow
                            drowTitle("POSY") = .gudt項目Data(intI).mintPosY
                            drowTitle("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            drowTitle("FROM") = gFrmプリント範囲.txtサイズFrom.Text
                            drowTitle("TO") = gFrmプリント範囲.txtサイズTo.Text
                            drowTitle("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(drowTitle)
                        End If
                    Case 19  '季節
                        If .gudt項目Data(intI).mintFlag = 1 Then

                            intJ = intJ + 1
                            drowTitle = dtbTitle.NewRow
                            drowTitle("POSY") = .gudt項目Data(intI).mintPosY
                            drowTitle("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            drowTitle("FROM") = gFrmプリント範囲.txt季節From.Text
                            drowTitle("TO") = gFrmプリント範囲.txt季節To.Text
                            drowTitle("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(drowTitle)

                        End If
                        If .gudt項目Data(intI).mintFlag = 10 Or .gudt項目Data(intI).mintFlag = 11 Then

                            intJ = intJ + 1
                            drowTitle = dtbTitle.NewRow
                            drowTitle("POSY") = .gudt項目Data(intI).mintPosY
                            drowTitle("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            drowTitle("FROM") = "自由選択"
                            drowTitle("TO") = ""
                            drowTitle("TOFLAG") = 0
                            dtbTitle.Rows.Add(drowTitle)
                        End If
                    Case 20  '年月日
                        If .gudt項目Data(intI).mintFlag = 1 Then

                            intJ = intJ + 1
                            drowTitle = dtbTitle.NewRow
                            drowTitle("POSY") = .gudt項目Data(intI).mintPosY
                            drowTitle("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            drowTitle("FROM") = gFrmプリント範囲.txt年月日From.Text
                            drowTitle("TO") = gFrmプリント範囲.txt年月日To.Text
                            drowTitle("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(drowTitle)
                        End If
                    Case 21  '年月日２
                        If .gudt項目Data(intI).mintFlag = 1 Then

                            intJ = intJ + 1
                            drowTitle = dtbTitle.NewRow
                            drowTitle("POSY") = .gudt項目Data(intI).mintPosY
                            drowTitle("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            drowTitle("FROM") = gFrmプリント範囲.txt年月日２From.Text
                            drowTitle("TO") = gFrmプリント範囲.txt年月日２To.Text
                            drowTitle("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(drowTitle)
                        End If
                    Case 22  '年月日3
                        If .gudt項目Data(intI).mintFlag = 1 Then

                            intJ = intJ + 1
                            drowTitle = dtbTitle.NewRow
                            drowTitle("POSY") = .gudt項目Data(intI).mintPosY
                            drowTitle("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            drowTitle("FROM") = gFrmプリント範囲.txt年月日３From.Text
                            drowTitle("TO") = gFrmプリント範囲.txt年月日３To.Text
                            drowTitle("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(drowTitle)
                        End If
                    Case 23  '年月日4
                        If .gudt項目Data(intI).mintFlag = 1 Then

                            intJ = intJ + 1
                            drowTitle = dtbTitle.NewRow
                            drowTitle("POSY") = .gudt項目Data(intI).mintPosY
                            drowTitle("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            drowTitle("FROM") = gFrmプリント範囲.txt年月日４From.Text
                            drowTitle("TO") = gFrmプリント範囲.txt年月日４To.Text
                            drowTitle("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(drowTitle)
                        End If
                    ' Slot 27 reads the 店舗１ text boxes, which are separate from the slot 1 store
                    ' boxes.
                    Case 27  '店舗1
                        If .gudt項目Data(intI).mintFlag = 1 Then
                            intJ = intJ + 1
                            drowTitle = dtbTitle.NewRow
                            drowTitle("POSY") = .gudt項目Data(intI).mintPosY
                            drowTitle("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            drowTitle("FROM") = gFrmプリント範囲.txt店舗１From.Text
                            drowTitle("TO") = gFrmプリント範囲.txt店舗１To.Text
                            drowTitle("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(drowTitle)
                        End If
                    Case 28  'テンダー
                        If .gudt項目Data(intI).mintFlag = 1 Then
                            intJ = intJ + 1
                            drowTitle = dtbTitle.NewRow
                            drowTitle("POSY") = .gudt項目Data(intI).mintPosY
                            drowTitle("NAME") = Replace(.gudt項目Data(intI).mstrName, "*", "")
                            drowTitle("FROM") = gFrmプリント範囲.txtテンダーFrom.Text
                            drowTitle("TO") = gFrmプリント範囲.txtテンダーTo.Text
                            drowTitle("TOFLAG") = .gudt項目Data(intI).mintToTxtFlag
                            dtbTitle.Rows.Add(drowTitle)
                        End If
                End Select
            End With
        Next

    End Sub
    '//**************************************************************************
    '//  Name     : Sub検索条件設定()
    '//  Param    : dtbTitle, intmax
    '//**************************************************************************
    Private Sub Sub検索条件設定(ByVal dtbTitle As DataTable, ByVal intmax As Integer)

        Dim drowTitle As DataRow
        Dim intI As Integer = 0

        ' Row index decides which label set is used, and after the sort that index is the POSY
        ' rank, not the condition kind. The Case comments therefore name label positions only:
        ' lbl1 shows whichever condition has the lowest POSY. Indexes above 6 match no Case and
        ' set nothing.
        For intI = 0 To intmax
            ' intmax is the last index counted during filling, so every index up to it exists in
            ' the sorted table.
            drowTitle = dtbTitle.Rows(intI)

            Select Case intI

                Case 0 '店舗

                    ' Only a TOFLAG of 1 shows the Kara and To labels with the To text. Rows left
                    ' at the default 0 show just the name and From value.
                    If CInt(drowTitle("TOFLAG")) = 1 Then
                        lbl1Kara.Visible = True
                        lbl1To.Visible = True
                        lbl1To.Text = drowTitle("TO")
                    End If

                    lbl1.Visible = True
                    lbl1From.Visible = True

                    lbl1.Text = drowTitle("NAME")
                    lbl1From.Text = drowTitle("FROM")

                Case 1 '年月

                    If CInt(drowTitle("TOFLAG")) = 1 Then
                        lbl2Kara.Visible = True
                        lbl2To.Visible = True
                        lbl2To.Text = drowTitle("TO")
                    End If

                    lbl2.Visible = True
                    lbl2From.Visible = True

                    lbl2.Text = drowTitle("NAME")
                    lbl2From.Text = drowTitle("FROM")

                Case 2 '日付

                    If CInt(drowTitle("TOFLAG")) = 1 Then
                        lbl3Kara.Visible = True
                        lbl3To.Visible = True
                        lbl3To.Text = drowTitle("TO")
                    End If

                    lbl3.Visible = True
                    lbl3From.Visible = True

                    lbl3.Text = drowTitle("NAME")
                    lbl3From.Text = drowTitle("FROM")

                Case 3 '大分類

                    If CInt(drowTitle("TOFLAG")) = 1 Then
                        lbl4Kara.Visible = True
                        lbl4To.Visible = True
                        lbl4To.Text = drowTitle("TO")
                    End If

                    lbl4.Visible = True
                    lbl4From.Visible = True

                    lbl4.Text = drowTitle("NAME")
                    lbl4From.Text = drowTitle("FROM")

                Case 4 '分類

                    If CInt(drowTitle("TOFLAG")) = 1 Then
                        lbl5Kara.Visible = True
                        lbl5To.Visible = True
                        lbl5To.Text = drowTitle("TO")
                    End If

                    lbl5.Visible = True
                    lbl5From.Visible = True

                    lbl5.Text = drowTitle("NAME")
                    lbl5From.Text = drowTitle("FROM")

                Case 5 '部門

                    If CInt(drowTitle("TOFLAG")) = 1 Then
                        lbl6Kara.Visible = True
                        lbl6To.Visible = True
                        lbl6To.Text = drowTitle("TO")
                    End If

                    lbl6.Visible = True
                    lbl6From.Visible = True

                    lbl6.Text = drowTitle("NAME")
                    lbl6From.Text = drowTitle("FROM")

                Case 6 '仕入先

                    If CInt(drowTitle("TOFLAG")) = 1 Then
                        lbl7Kara.Visible = True
                        lbl7To.Visible = True
                        lbl7To.Text = drowTitle("TO")
                    End If

                    lbl7.Visible = True
                    lbl7From.Visible = True

                    lbl7.Text = drowTitle("NAME")
                    lbl7From.Text = drowTitle("FROM")

            End Select
        Next

    End Sub
End Class
