' Lists REQODR rows with their sale lines and payment sums, and sends them to a report form
' (display, direct print or PDF) or to a CSV file. Load runs first: it starts the common DB
' object, opens or adopts the Oracle connection, copies the startup settings into globals, reads
' four flags from the その他名 master and parses the screen-definition XML into the shared item,
' check-box, radio and report-header arrays. Shown then subscribes to the events of the range form
' gFrmプリント範囲, hands it those arrays, sets its header and function keys and shows it modally, and
' this form closes as soon as that dialog returns. Each function key reaches gFrmプリント範囲_Out, which
' runs fnc実行条件チェック, then Fncデータ取得実行 (EditFilter first, then one SQL text into gDBTableM), then the
' chosen output, in that order. FormClosed writes the operator and the last CSV folder back to the
' initial settings and closes the connection only when Load opened it.
Option Strict Off
Option Explicit On

Imports System.Text
Imports System.Xml
Imports System.Xml.Serialization
Imports System.IO
Imports System.Data.OracleClient
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document


Public Class mFrmSY0763
#Region "フォーム インスタンス"

    ''' <summary>
    ''' True only when Load opened the connection itself through pfcDBOpen. When Load adopted an
    ''' mcnnMate that was already open it stays False, and FormClosed then leaves that connection
    ''' open.
    ''' </summary>
    Private mblnDBOpen As Boolean
    ''' <summary>
    ''' Path relative to the program folder. subXml_画面定義_Read prefixes gstrAPL_PATH to it, and Shown
    ''' passes the same relative path to the range form.
    ''' </summary>
    Private mstr画面定義_File As String = "\INI\SY0763_前受情報.xml"
    ''' <summary>
    ''' Full path built from gstrAPL_PATH and mstr画面定義_File. The reader opens it, and subXML_NoFile
    ''' creates it at the same place when it is absent.
    ''' </summary>
    Private mstrXml画面定義_File As String


    '    Shift JISコード
    Private Shift_JIS As Encoding = Encoding.GetEncoding("Shift_JIS")

    ' 画面定義定義
    Public mXml画面定義 As XmlData = Nothing
    ''' <summary>
    ''' One serializer serves both reading the definition file and writing the default file, so the
    ''' element names on disk are the public field names of XmlData.
    ''' </summary>
    Dim serializer As XmlSerializer = New XmlSerializer(GetType(XmlData))

    'オラクル用
    Private mcmdMate As New OracleCommand

    'レコード件数（SELECT文）
    Private mdecRec_Cnt As Decimal = 0
    ''' <summary>
    ''' fncDATA_Get resets this count to 0 when its query throws.
    ''' </summary>
    Private mdecRec_Cnt_M As Decimal = 0
    Private mdecRec_Cnt_T As Decimal = 0

    'フォーカス移動時に使用
    Private mTxtBox As NnsTextBox.NnsTextBox
    Private mintTag As Integer

    ''' <summary>
    ''' Raw command-line arguments, captured in Load before the XML is read, because
    ''' subXml_to_項目Data splits this string on commas into gudtCommandData(1) to (5).
    ''' </summary>
    Private mstrCommand As String

    ''' <summary>
    ''' Holds the item number of the last gFrmプリント範囲_Got call; a Got event for the same item as the
    ''' previous one is skipped.
    ''' </summary>
    Private mintBakGot_e As Integer                     '145    0: Got Focus イベントが呼ばれなくなった場合の対応

    Private mblnBumonFree_Get As Boolean = False
    Private mblnMakerFree_Get As Boolean = False
    Private mblnkisetFree_Get As Boolean = False

#End Region

#Region "Code"
#Region "処理名定数"
    ''' <summary>
    ''' Function-key numbers. The same value indexes the CntFP key tables and .Fkey in Shown and
    ''' arrives as e in gFrmプリント範囲_Out. Key 9 is set up with a literal 9 and has no constant here.
    ''' </summary>
    Private Const C_F終了 As Integer = 1
    Private Const C_F中止 As Integer = 3
    Private Const C_F印刷 As Integer = 5
    Private Const C_F即印刷 As Integer = 6
    Private Const C_FＰＤＦ As Integer = 7
    Private Const C_FＣＳＶ As Integer = 8
    Private Const C_F実行 As Integer = 12
    ''' <summary>
    ''' Slots 13 and 17 lie past the twelve keys; Shown labels them "F1 " and "F5 " with a trailing
    ''' space, and its copy loop over slots 1 to 24 carries their enabled flags like any other.
    ''' </summary>
    Private Const C_F担当 As Integer = 13
    Private Const C_F設定 As Integer = 17
#End Region

#Region "項目定義 定数"

#Region "項目名称 定数"
    ''' <summary>
    ''' Item numbers index gudt項目Data, whose slot 0 holds the title row. subXml_to_項目Data fills each
    ''' slot from the XmlData field of the same name. Numbers 24 to 26 are not assigned, and 店舗１ and
    ''' テンダー take 27 and 28.
    ''' </summary>
    Private Const C_店舗 As Integer = 1
    Private Const C_年月 As Integer = 2
    Private Const C_日付 As Integer = 3
    Private Const C_大分 As Integer = 4
    Private Const C_分類 As Integer = 5
    Private Const C_部門 As Integer = 6
    Private Const C_仕入先 As Integer = 7
    Private Const C_メーカー As Integer = 8
    Private Const C_商品 As Integer = 9
    Private Const C_得意先 As Integer = 10
    Private Const C_担当者 As Integer = 11
    ''' <summary>
    ''' 91 lies outside the run 1 to 28 that subXml_to_項目Data fills, so no definition string is
    ''' converted into this slot.
    ''' </summary>
    Private Const C_担当者変更 As Integer = 91

    Private Const C_クラス As Integer = 12
    Private Const C_委託 As Integer = 13
    Private Const C_レポート As Integer = 14
    Private Const C_レジ As Integer = 15
    Private Const C_品番 As Integer = 16
    Private Const C_カラー As Integer = 17
    Private Const C_サイズ As Integer = 18
    Private Const C_季節 As Integer = 19

    Private Const C_年月日 As Integer = 20
    Private Const C_年月日２ As Integer = 21
    Private Const C_年月日３ As Integer = 22
    Private Const C_年月日４ As Integer = 23
    Private Const C_店舗１ As Integer = 27
    Private Const C_テンダー As Integer = 28

#End Region
#Region "項目 Flag 定数"
    ''' <summary>
    ''' Flag and title slots follow the item number n: the Flag slot is 2n−1 and the title slot is
    ''' 2n. For example, 店舗 1 gives 1 and 2, and 季節 19 gives 37 and 38.
    ''' </summary>
    Private Const C_店舗F As Integer = 1
    Private Const C_年月F As Integer = 3
    Private Const C_日付F As Integer = 5
    Private Const C_大分F As Integer = 7
    Private Const C_分類F As Integer = 9
    Private Const C_部門F As Integer = 11
    Private Const C_仕入先F As Integer = 13
    Private Const C_メーカーF As Integer = 15
    Private Const C_商品F As Integer = 17
    Private Const C_得意先F As Integer = 19
    Private Const C_担当者F As Integer = 21
    Private Const C_クラスF As Integer = 23
    Private Const C_委託F As Integer = 25
    Private Const C_レポートF As Integer = 27
    Private Const C_レジF As Integer = 29
    Private Const C_品番F As Integer = 31
    Private Const C_カラーF As Integer = 33
    Private Const C_サイズF As Integer = 35
    Private Const C_季節F As Integer = 37

    ''' <summary>
    ''' The date items continue the same numbering: 年月日 20 gives Flag slot 39 and title slot 40, up
    ''' to 年月日４ 23 giving 45 and 46.
    ''' </summary>
    Private Const C_年月日F As Integer = 39
    Private Const C_年月日２F As Integer = 41
    Private Const C_年月日３F As Integer = 43
    Private Const C_年月日４F As Integer = 45
#End Region

#Region "項目 Title定数"
    Private Const C_店舗T As Integer = 2
    Private Const C_年月T As Integer = 4
    Private Const C_日付T As Integer = 6
    Private Const C_大分T As Integer = 8
    Private Const C_分類T As Integer = 10
    Private Const C_部門T As Integer = 12
    Private Const C_仕入先T As Integer = 14
    Private Const C_メーカーT As Integer = 16
    Private Const C_商品T As Integer = 18
    Private Const C_得意先T As Integer = 20
    Private Const C_担当者T As Integer = 22
    Private Const C_クラスT As Integer = 24
    Private Const C_委託T As Integer = 26
    Private Const C_レポートT As Integer = 28
    Private Const C_レジT As Integer = 30
    Private Const C_品番T As Integer = 32
    Private Const C_カラーT As Integer = 34
    Private Const C_サイズT As Integer = 36
    Private Const C_季節T As Integer = 38

    Private Const C_年月日T As Integer = 40
    Private Const C_年月日２T As Integer = 42
    Private Const C_年月日３T As Integer = 44
    Private Const C_年月日４T As Integer = 46
#End Region
#End Region

#Region "チェックボックス 定数"
    ''' <summary>
    ''' Index gudtチェックボックス項目Data: group 1 is built from Xmlチェック1 and group 2 from Xmlチェック2.
    ''' </summary>
    Private Const C_チェック1 As Integer = 1
    Private Const C_チェック2 As Integer = 2
#End Region

#Region "ラジオボックス 定数"
    ''' <summary>
    ''' Index gudtラジオボックス項目Data: groups 1 to 3 are built from Xmlラジオ1 to Xmlラジオ3.
    ''' </summary>
    Private Const C_ラジオ1 As Integer = 1
    Private Const C_ラジオ2 As Integer = 2
    Private Const C_ラジオ3 As Integer = 3
#End Region

#Region "ヘッダー項目 定数"
    ''' <summary>
    ''' Index gudt帳票ヘッダー項目Data in the order of Xml帳票ヘッダーA to D; fncCSV_Write_Title reads entry 2,
    ''' which comes from Xml帳票ヘッダーB.
    ''' </summary>
    Private Const C_ヘッダー1 As Integer = 1
    Private Const C_ヘッダー2 As Integer = 2
    Private Const C_ヘッダー3 As Integer = 3
    Private Const C_ヘッダー4 As Integer = 4
#End Region

#Region "Command名 定数"
    Private Const C_基本 As Integer = 0
    Private Const C_バラ As Integer = 1
#End Region

#End Region

#Region "フォーム Event"

    ''' <summary>
    ''' Runs after Load, when gudt項目Data and the other arrays are already filled from the XML. It
    ''' configures the shared range form and then blocks in that form's ShowDialog until the user
    ''' leaves it.
    ''' </summary>
    Private Sub mFrmSY0763_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown

        Dim intWk As Integer

        ' Mono raises Shown also for a form that Load has closed (message 90): nothing is left to show.
        If Me.IsDisposed Then Exit Sub
        '共通メニューからの起動

        'イベントを設定
        With gFrmプリント範囲

            ' Every event the range form raises is routed to a handler below; gFrmプリント範囲_Out
            ' receives the function keys that start a query and its output.
            AddHandler .Frmプリント範囲_ShownGo, AddressOf gFrmプリント範囲_ShownGo
            AddHandler .Frmプリント範囲_Disp_New_Go, AddressOf gFrmプリント範囲_Disp_New_Go
            AddHandler .Frmプリント範囲_Out, AddressOf gFrmプリント範囲_Out
            AddHandler .Frmプリント範囲_TxtIn, AddressOf gFrmプリント範囲_TxtIn
            AddHandler .Frmプリント範囲_Lost, AddressOf gFrmプリント範囲_Lost
            AddHandler .Frmプリント範囲_Got, AddressOf gFrmプリント範囲_Got
            AddHandler .Frmプリント範囲_Txtchg, AddressOf gFrmプリント範囲_TxtChg
            AddHandler .Frmプリント範囲_Rbn1Chg, AddressOf gFrmプリント範囲_Rbn1Chg
            AddHandler .Frmプリント範囲_Rbn2Chg, AddressOf gFrmプリント範囲_Rbn2Chg
            AddHandler .Frmプリント範囲_Rbn3Chg, AddressOf gFrmプリント範囲_Rbn3Chg
            AddHandler .Frmプリント範囲_Chk1Chg, AddressOf gFrmプリント範囲_Chk1Chg '20130523
            AddHandler .Frmプリント範囲_Chk2chg, AddressOf gFrmプリント範囲_Chk2Chg '20130523

            ' The range form gets the same relative definition path and the command, check-box,
            ' radio and item arrays that this form parsed during Load.
            .mstr画面定義_File = mstr画面定義_File
            ReDim .gudtCommandData(gudtCommandData.Length)
            .gudtCommandData = gudtCommandData

            ReDim .gudtチェックボックス項目Data(gudtチェックボックス項目Data.Length)
            .gudtチェックボックス項目Data = gudtチェックボックス項目Data

            ReDim .gudtラジオボックス項目Data(gudtラジオボックス項目Data.Length)
            .gudtラジオボックス項目Data = gudtラジオボックス項目Data

            ReDim .gudt項目Data(gudt項目Data.Length)
            .gudt項目Data = gudt項目Data
            ' The title row's Memo1 becomes gHeaderTitle, which names the window, the CSV and PDF
            ' files and the first CSV line. Trailing spaces are cut here; the remaining spaces are
            ' dropped where the title is used.
            gHeaderTitle = gudt項目Data(0).mstrMemo1.TrimEnd
            ' Both full-width and half-width spaces are removed: a title "売上 モニター" gives a caption
            ' of gstrPGMID followed by "売上モニター".
            .Text = gstrPGMID & Replace(Replace(gHeaderTitle, "　", ""), " ", "")

            '' ﾍｯﾀﾞｰ表示
            .CntHP.mcntHP_Init()
            .CntHP.mcntHP_NAME(0) = gHeaderTitle
            .CntHP.mcntHP_NAME(1) = gstrName
            .CntHP.mcntHP_NAME(2) = gstrVER
            .CntHP.mcntHP_NAME(3) = "店舗番号:"
            .CntHP.mcntHP_NAME(4) = Format$(gintIni店舗, "####0")
            .CntHP.mcntHP_NAME(5) = "端末番号:"
            .CntHP.mcntHP_NAME(6) = Format$(gintIni端末, "####0")
            .CntHP.mcntHP_NAME(7) = "担当者:"
            .CntHP.mcntHP_NAME(8) = Format$(glngIni担当者, "####0")
            ' Slot 11 shows the printer only when the definition file names one; a blank Xmlプリンター
            ' leaves the slot as mcntHP_Init set it.
            If Len(mXml画面定義.Xmlプリンター.Trim) > 0 Then
                .CntHP.mcntHP_NAME(11) = mXml画面定義.Xmlプリンター
            End If

            .CntHP.mcntHP_Disp()

            ' Function Key 設定
            .CntFP.mcntFP_Init()   'Fkeyを初期化させる
            ' Slot 0 is marked enabled as well, but the copy loop below starts at 1, so .Fkey(0)
            ' is not taken from it.
            .CntFP.mcntFPintF_FUNC(0) = True
            .CntFP.mcntFPintF_FUNC(C_F終了) = True
            .CntFP.mcntFPstrL_NAME(C_F終了) = "F1"
            .CntFP.mcntFPstrB_NAME(C_F終了) = "終了"
            .CntFP.mcntFPcolBColor(C_F終了) = Color.LightCoral
            .CntFP.mcntFPcolFColor(C_F終了) = Color.Black
            .CntFP.mcntFPintF_FUNC(C_F中止) = False
            .CntFP.mcntFPstrL_NAME(C_F中止) = "F3"
            .CntFP.mcntFPstrB_NAME(C_F中止) = "中止"
            .CntFP.mcntFPcolBColor(C_F中止) = Color.LightPink
            .CntFP.mcntFPcolFColor(C_F中止) = Color.Red
            .CntFP.mcntFPintF_FUNC(C_F印刷) = True
            .CntFP.mcntFPstrL_NAME(C_F印刷) = "F5"
            .CntFP.mcntFPstrB_NAME(C_F印刷) = "表示"
            .CntFP.mcntFPcolBColor(C_F印刷) = gcolB表示
            .CntFP.mcntFPcolFColor(C_F印刷) = gcolF表示
            .CntFP.mcntFPintF_FUNC(C_F即印刷) = True
            .CntFP.mcntFPstrL_NAME(C_F即印刷) = "F6"
            .CntFP.mcntFPstrB_NAME(C_F即印刷) = "即印字"
            .CntFP.mcntFPcolBColor(C_F即印刷) = gcolB即印字
            .CntFP.mcntFPcolFColor(C_F即印刷) = gcolF即印字
            .CntFP.mcntFPintF_FUNC(C_FＰＤＦ) = True
            .CntFP.mcntFPstrL_NAME(C_FＰＤＦ) = "F7"
            .CntFP.mcntFPstrB_NAME(C_FＰＤＦ) = "ＰＤＦ"
            .CntFP.mcntFPcolBColor(C_FＰＤＦ) = gcolBＰＤＦ
            .CntFP.mcntFPcolFColor(C_FＰＤＦ) = gcolFＰＤＦ
            .CntFP.mcntFPintF_FUNC(C_FＣＳＶ) = True
            .CntFP.mcntFPstrL_NAME(C_FＣＳＶ) = "F8"
            .CntFP.mcntFPstrB_NAME(C_FＣＳＶ) = "ＣＳＶ"
            .CntFP.mcntFPcolBColor(C_FＣＳＶ) = gcolBＣＳＶ
            .CntFP.mcntFPcolFColor(C_FＣＳＶ) = gcolFＣＳＶ
            ' F9 uses the CSV colours but starts disabled, and the later key settings do not
            ' enable it again.
            .CntFP.mcntFPintF_FUNC(9) = False
            .CntFP.mcntFPstrL_NAME(9) = "F9"
            .CntFP.mcntFPstrB_NAME(9) = "再分析"
            .CntFP.mcntFPcolBColor(9) = gcolBＣＳＶ
            .CntFP.mcntFPcolFColor(9) = gcolFＣＳＶ
            .CntFP.mcntFPintF_FUNC(C_F実行) = False
            .CntFP.mcntFPstrL_NAME(C_F実行) = "F12"
            .CntFP.mcntFPstrB_NAME(C_F実行) = "実行"
            .CntFP.mcntFPcolBColor(C_F実行) = Color.White
            .CntFP.mcntFPcolFColor(C_F実行) = Color.Black
            .CntFP.mcntFPintF_FUNC(C_F担当) = False
            .CntFP.mcntFPstrL_NAME(C_F担当) = "F1 "
            .CntFP.mcntFPstrB_NAME(C_F担当) = "担当者"
            .CntFP.mcntFPcolBColor(C_F担当) = Color.LightGray
            .CntFP.mcntFPcolFColor(C_F担当) = Color.Black
            .CntFP.mcntFPintF_FUNC(C_F設定) = False
            .CntFP.mcntFPstrL_NAME(C_F設定) = "F5 "
            .CntFP.mcntFPstrB_NAME(C_F設定) = "設定"
            .CntFP.mcntFPcolBColor(C_F設定) = Color.LightGray
            .CntFP.mcntFPcolFColor(C_F設定) = Color.Black
            ' Copies the enabled flags of slots 1 to 24 into the range form's Fkey table before
            ' the first display of the key bar.
            For intWk = 1 To 24
                .Fkey(intWk) = .CntFP.mcntFPintF_FUNC(intWk)
            Next intWk

            .CntFP.cntsubFP_Disp(1)
            '' 再表示時にも使用

            .mblnChk_Cancel = False                    '放棄チェック用"True"放棄   "False"通常

            '====================================================
            ' 入力項目選択
            ' 担当者名称の表示
            .CntHP.mcntHP_NAME(8) = Format$(glngIni担当者, "00000")
            ' The operator slot was just rewritten with format "00000", so operator 42 now shows
            ' as "00042" instead of "42", and the header is drawn again.
            .CntHP.mcntHP_Disp()
            ' After the first display the key states are set once more: F3 and slots 13 and 17
            ' become enabled, F12 stays off, and subFkey_Function then applies the table.
            .Fkey(C_F終了) = True           '終了
            .Fkey(C_F中止) = True           '中止
            .Fkey(C_F印刷) = True           '
            .Fkey(C_F即印刷) = True           '
            .Fkey(C_FＰＤＦ) = True           '
            .Fkey(C_FＣＳＶ) = True
            .Fkey(C_F実行) = False          '
            .Fkey(C_F担当) = True           '
            .Fkey(C_F設定) = True           '

            .subFkey_Function()   '更新処理

            '**** ｺﾏﾝﾄﾞ項目対応
            Call subCommand_処理()

            ' The first box of check group 1 starts checked on the range form's copy before the
            ' dialog opens.
            .gudtチェックボックス項目Data(C_チェック1).mblnchkNm1_Chk = True
            .gblnSNAME_Home_get = True

            subGetSnameNM()

            ' ShowDialog blocks until the range form closes; Me.Close then raises FormClosed,
            ' which ends the whole session.
            .ShowDialog()
            Me.Close()

        End With
    End Sub

    ''' <summary>
    ''' Copies the operator (five digits, zero padded, so 42 becomes "00042"), the operator level
    ''' and the last CSV folder into Xml初期設定 ahead of psb共通終了.
    ''' </summary>
    Private Sub mFrmSY0763_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        '初期設定の更新
        gobjCommDB.Xml初期設定.Xml担当者 = Format$(glngIni担当者, "00000")
        gobjCommDB.Xml初期設定.Xml担当Level = Format$(gintIni担当Level, "0")

        gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast = gstrIniCSV_WRITE_PATHLast

        'オラクル他
        gobjCommDB.psb共通終了()

        ' The connection is closed only when Load opened it; one that existed before this form is
        ' left open.
        If mblnDBOpen = True Then
            gobjCommDB.mcnnMate.Close()
        End If

        ' The shared objects are released only after their last use above, since closing the
        ' connection still goes through gobjCommDB.
        gobjCommDB = Nothing
        gFrmMs_Get = Nothing
        gFrmプリント範囲 = Nothing

    End Sub

    ''' <summary>
    ''' Prepares everything the range form and the queries need: the common DB object, the
    ''' connection, the startup settings, the screen definition and four flags from the その他名 master.
    ''' Shown depends on all of it having finished.
    ''' </summary>
    Private Sub mFrmSY0763_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'プログラムバージョン取得
        gstrVER = "Ver " & ProductVersion

        'カレントパス取得
        gstrAPL_PATH = Application.StartupPath

        ' mstrPATH is set before pfc共通開始 is called. If starting fails, End stops the whole process
        ' at once, so FormClosed does not run.
        gobjCommDB.mstrPATH = gstrAPL_PATH
        If Not (gobjCommDB.pfc共通開始()) Then
            MsgBox("プログラム開始できませんでした。強制終了いたします。")
            End
        End If

        ' If the shared mcnnMate is closed, the common object opens its own connection and this
        ' form adopts it; otherwise the open one is handed to the common object. mblnDBOpen
        ' records which case applied for FormClosed.
        If mcnnMate.State = ConnectionState.Closed Then
            If Not gobjCommDB.pfcDBOpen() Then
                MsgBox("データベースに接続できませんでした。強制終了いたします。")
                End
            End If
            mcnnMate = gobjCommDB.mcnnMate
            mblnDBOpen = True
        Else
            gobjCommDB.mcnnMate = mcnnMate
            mblnDBOpen = False
        End If

        ' The same connection and common object are given to the name lookup, the master lookup
        ' form and the range form, so all their queries run on one connection.
        gobjSNAME.mcnnMate = gobjCommDB.mcnnMate
        gFrmMs_Get.mcnnMate = gobjCommDB.mcnnMate
        gFrmプリント範囲.mcnnMate = gobjCommDB.mcnnMate

        gobjSNAME.mobjcommDB = gobjCommDB
        gFrmプリント範囲.gobjCommDB = gobjCommDB

        ' gintSTART_Date and gintSTART_Time are first taken from the database date and time, but
        ' both are overwritten with the local clock at the end of Load.
        gobjCommDB.pfcGetSysdate()
        gintSTART_Date = gobjCommDB.mintSYSDATE     '開始日付
        gintSTART_Time = gobjCommDB.mintSYSDATE_Time '開始時間

        ' Settings are copied from Xml初期設定 into globals. CInt, CLng and CBool raise
        ' InvalidCastException on text that is not a number or a boolean, so each numeric setting
        ' must be present and numeric.
        gintIni会社 = CInt(gobjCommDB.Xml初期設定.Xml会社)
        gintIni店舗 = CInt(gobjCommDB.Xml初期設定.Xml店舗)
        gstrIni名称 = gobjCommDB.Xml初期設定.Xml名称
        gintIni端末 = CInt(gobjCommDB.Xml初期設定.Xml端末)
        gstrIni端末名称 = gobjCommDB.Xml初期設定.Xml端末名称
        glngIni担当者 = CLng(gobjCommDB.Xml初期設定.Xml担当者)
        gintInt複数起動 = CInt(gobjCommDB.Xml初期設定.Xml複数起動)
        gstrIniオラクル = gobjCommDB.Xml初期設定.Xmlオラクル
        gstrIniCSV_READ_PATH = gobjCommDB.Xml初期設定.XmlCSV_READ_PATH
        gstrIniCSV_READ_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_READ_PATHLast
        gintIniCSV_READ_Last = CInt(gobjCommDB.Xml初期設定.XmlCSV_READ_Last)
        gstrIniCSV_WRITE_PATH = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATH
        gstrIniCSV_WRITE_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast
        gintIniCSV_WRITE_Last = CInt(gobjCommDB.Xml初期設定.XmlCSV_WRITE_Last)
        gstrIniEXCEL_PATH = gobjCommDB.Xml初期設定.XmlEXCEL_PATH
        gstrIniPDF_PATH = gobjCommDB.Xml初期設定.XmlPDF_PATH
        gstrIniLOG_PATH = gobjCommDB.Xml初期設定.XmlLOG_PATH
        gstrIniLOG = gobjCommDB.Xml初期設定.XmlLOG
        gintIni端末Level = CInt(gobjCommDB.Xml初期設定.Xml端末Level)
        gintIni担当Level = CInt(gobjCommDB.Xml初期設定.Xml担当Level)
        gintIniメンテMode = CInt(gobjCommDB.Xml初期設定.XmlメンテMode)
        gblnIni実行chk = CBool(gobjCommDB.Xml初期設定.Xml実行チェック)       '20050525
        gintIniSuperPassWord = CInt(gobjCommDB.Xml初期設定.XmlSuperPassWord) '20050525
        gintIniPrintNo = CInt(gobjCommDB.Xml初期設定.XmlPrintNo)
        gintIni検索 = CInt(gobjCommDB.Xml初期設定.Xml検索)           '検索方法
        gintIni処理店舗 = CInt(gobjCommDB.Xml初期設定.Xml処理店舗)
        gstrIniプリンター = gobjCommDB.Xml初期設定.Xmlプリンター
        gintIni週開始曜日 = CInt(gobjCommDB.Xml初期設定.Xml週開始曜日)
        gintIni下代表示 = CInt(gobjCommDB.Xml初期設定.Xml下代表示)
        ' The last of the copied settings; none of them is range-checked here, so for example a
        ' 処理店舗 outside the store codes reaches EditFilter as it is.
        gintIniTotalPage = CInt(gobjCommDB.Xml初期設定.XmlTotalPage)
        ' 引数判定

        mstrCommand = Command()

        ' 画面項目定義のＸＭＬ の読込
        Call subXml_画面定義_Read()
        ' An unreadable definition has closed the form, and FormClosed the connection: stop here.
        If Me.IsDisposed Then Exit Sub

        '数量の少数桁数をマスタから取得する
        gintIniCYOUAI = 0
        ' Four flags come from the その他名 master under main code 999: sub 28 goes to gintIniCYOUAI,
        ' 34 to gint数量少数桁, 40 to gintSyohnTenpoLock and 73 to gintEOSCD. Each global is preset to
        ' 0 and keeps 0 when fncその他名_get returns False.
        With gobjSNAME
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999        '値段入力場面=999 その他名 = 20
            .mudtSNAME(0).mlngSUB = 28          '端数処理  = 10
            If .fncその他名_get Then
                '数量の少数桁数をセット
                gintIniCYOUAI = Convert.ToInt32(.mudtSNAME(0).mdecVALUE1)
            End If

            ' Only mlngSUB changes between lookups; company and main code stay as set above in the
            ' shared mudtSNAME(0) entry.
            .mudtSNAME(0).mlngSUB = 34          '数量の少数桁表示
            If .fncその他名_get Then
                '数量の少数桁数をセット
                gint数量少数桁 = Convert.ToInt32(.mudtSNAME(0).mdecVALUE1)
            End If
        End With

        gintSyohnTenpoLock = 0
        '明細項目
        With gobjSNAME
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 40       '店舗参照ロックされた商品の項目
            If .fncその他名_get Then
                gintSyohnTenpoLock = Convert.ToInt32(.mudtSNAME(0).mdecVALUE1)
            End If
        End With
        ' The lock flag is also handed to gobjSyohn, so both hold the same value for the session.
        gobjSyohn.mintSyohnTenpoLock = gintSyohnTenpoLock '共通クラス

        'EOSCD
        gintEOSCD = 0
        ' gintEOSCD = 1 adds an EOSCD column to the query, a heading to the CSV title line and a
        ' value to each CSV line; any other value leaves all three out, so the columns stay
        ' aligned either way.
        With gobjSNAME
            .mudtSNAME(0).mintKAISYA = gintIni会社
            .mudtSNAME(0).mintMAIN = 999
            .mudtSNAME(0).mlngSUB = 73       'EOSCD使用するとき１、未使用時０
            If .fncその他名_get Then
                gintEOSCD = Convert.ToInt32(.mudtSNAME(0).mdecVALUE1)
            End If
        End With

        '週開始曜日情報をセット
        gobj日付管理.mint週開始 = gintIni週開始曜日
        ' The date helper gets the week start from the settings together with gint期首 and gint締日 as
        ' they stand at this point.
        gobj日付管理.mint期首 = gint期首
        gobj日付管理.mint締日 = gint締日

        ' 処理日付・時刻取得
        gintSTART_Date = CInt(Format(Now, "yyyyMMdd"))
        ' Start date and time now come from the PC clock as yyyyMMdd and HHmmss numbers, replacing
        ' the database values read above.
        gintSTART_Time = CInt(Format(Now, "HHmmss"))

        ' Both tables start the session empty.
        gdtbSyohn_H.Clear()
        gdtbKyaku_H.Clear()

    End Sub

    ''' <summary>
    ''' Only the designer setup runs here; all other preparation happens in Load and Shown.
    ''' </summary>
    Sub New()
        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()
        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub
#End Region

#Region "Sub"
    Private Sub subCommand_処理()

    End Sub

    Private Sub subGetSnameNM()

    End Sub

    ''' <summary>
    ''' Runs after Fncデータ取得実行 has filled gDBTableM. pfcCSV_Write_Main receives the title, folder,
    ''' file name and filter set here and reports its outcome in mintCSV_Write_Status, which selects
    ''' the message and whether any line is written.
    ''' </summary>
    Private Sub subＣＳＶ書出処理()

        ' メッセージ表示
        With gobjCommDB                         '002
            ' Message 26 is put on the key bar before the file dialog opens and again after it
            ' returns status 0, just before writing starts.
            If .FncGET_MSG(26, 26) Then  '002
                gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
            End If
        End With

        gFrmプリント範囲.CntFP.cntsubFP_Disp(5)
        gobjCommDB.mstrCSV_Write_Title = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "ＣＳＶ書出し"

        ' With gintIniCSV_WRITE_Last = 1 the folder used last time is offered; any other value
        ' offers the fixed CSV folder from the settings.
        If gintIniCSV_WRITE_Last = 1 Then
            gobjCommDB.mstrCSV_Write_Path = gstrIniCSV_WRITE_PATHLast
        Else
            gobjCommDB.mstrCSV_Write_Path = gstrIniCSV_WRITE_PATH
        End If

        ' A title "売上 モニター" gives the name "売上モニター_" followed by gstrPGMID and ".csv".
        gobjCommDB.mstrCSV_Write_Name = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "_" & gstrPGMID & ".csv"
        gobjCommDB.mstrCSV_Write_Filter = "CSVファイル(*.csv)|*.CSV"
        gobjCommDB.mstrCSV_Write_Filter_Chk = ".CSV"
        gobjCommDB.pfcCSV_Write_Main()
        Select Case gobjCommDB.mintCSV_Write_Status
            Case 0                              ' 正常終了
                With gobjCommDB
                    If .FncGET_MSG(26, 26) Then
                        gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1          ' "ＣＳＶファイル作成中"
                    End If
                End With
                gFrmプリント範囲.CntFP.cntsubFP_Disp(5)
                ' Status 0: the title and heading lines are written first and the detail lines
                ' only if they succeed. The folder is kept as the last path only when every line
                ' was written, and FormClosed stores it in the settings.
                If fncCSV_Write_Head() Then                ' 一行目ヘッダー作成
                    If fncCSV_Write_Item() Then
                        With gobjCommDB
                            If .FncGET_MSG(27, 27) Then
                                gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1          ' "ＣＳＶファイル作成終了"
                            End If
                        End With

                        gFrmプリント範囲.CntFP.cntsubFP_Disp(5)
                        gstrIniCSV_WRITE_PATHLast = gobjCommDB.mstrCSV_Write_Path     '前回パス
                    End If
                End If
            ' Statuses 1, 2 and any other value write no line and show messages 21, 23 and 20 on
            ' the key bar.
            Case 1                              ' 処理中止
                With gobjCommDB
                    If .FncGET_MSG(21, 21) Then
                        gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                    gFrmプリント範囲.CntFP.cntsubFP_Disp(5)
                End With
            Case 2
                With gobjCommDB
                    If .FncGET_MSG(23, 23) Then            '007
                        gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                    gFrmプリント範囲.CntFP.cntsubFP_Disp(5)
                End With

            Case Else                       ' 異常終了
                With gobjCommDB
                    If .FncGET_MSG(20, 20) Then               '002
                        gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                    gFrmプリント範囲.CntFP.cntsubFP_Disp(5)
                End With
        End Select

    End Sub

    ''' <summary>
    ''' Writes the title line, the only write that passes False as the second argument, then the
    ''' heading line through fncCSV_Write_Title; it returns True only when both writes succeed, and
    ''' a failed title line shows message 20 in a box.
    ''' </summary>
    Private Function fncCSV_Write_Head() As Boolean

        Dim strOutData As String

        ' A title "売上 モニター" gives "売上モニター(" followed by gstrPGMID, ")" and a CR LF.
        strOutData = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "(" & gstrPGMID & ")" & vbCrLf

        If gobjCommDB.pfcCSV_Write_Item(gstrPGMID, False, strOutData) Then
            If fncCSV_Write_Title() Then
                fncCSV_Write_Head = True
            Else
                fncCSV_Write_Head = False
            End If
        Else
            With gobjCommDB                         '082
                If .FncGET_MSG(20, 20) Then   '082
                    MsgBox(.mstrMsg_1)
                End If
            End With
            fncCSV_Write_Head = False
        End If

    End Function

    '===============================================================================
    '   機能      : Ｃｓｖ 出力ヘッダー 作成
    '                                                                   
    '   返り値    : 
    '   機能説明  : 
    '                                        
    '   備考      : 
    '===============================================================================
    Private Function fncCSV_Write_Title() As Boolean

        Dim strOutData As String
        Dim ii As Integer

        strOutData = ""

        ' Headings come from entry 2 (Xml帳票ヘッダーB). Headings 1 to 30 each get a trailing comma and
        ' 備考 ends the line, giving 31 headings for the 31 values of a data line, or 32 with EOSCD
        ' on both.
        ii = C_ヘッダー2
        strOutData = strOutData & gudt帳票ヘッダー項目Data(ii).mstrHeaderNm1 & ","
        strOutData = strOutData & gudt帳票ヘッダー項目Data(ii).mstrHeaderNm2 & ","
        strOutData = strOutData & gudt帳票ヘッダー項目Data(ii).mstrHeaderNm3 & ","
        strOutData = strOutData & gudt帳票ヘッダー項目Data(ii).mstrHeaderNm4 & ","
        strOutData = strOutData & gudt帳票ヘッダー項目Data(ii).mstrHeaderNm5 & ","
        strOutData = strOutData & gudt帳票ヘッダー項目Data(ii).mstrHeaderNm6 & ","
        strOutData = strOutData & gudt帳票ヘッダー項目Data(ii).mstrHeaderNm7 & ","
        strOutData = strOutData & gudt帳票ヘッダー項目Data(ii).mstrHeaderNm8 & ","
        strOutData = strOutData & gudt帳票ヘッダー項目Data(ii).mstrHeaderNm9 & ","
        strOutData = strOutData & gudt帳票ヘッダー項目Data(ii).mstrHeaderNm10 & ","
        strOutData = strOutData & gudt帳票ヘッダー項目Data(ii).mstrHeaderNm11 & ","  '20130523
        strOutData = strOutData & gudt帳票ヘッダー項目Data(ii).mstrHeaderNm12 & ","  '20130523
        strOutData = strOutData & gudt帳票ヘッダー項目Data(ii).mstrHeaderNm13 & ","
        strOutData = strOutData & gudt帳票ヘッダー項目Data(ii).mstrHeaderNm14 & ","
        strOutData = strOutData & gudt帳票ヘッダー項目Data(ii).mstrHeaderNm15 & ","
        strOutData = strOutData & gudt帳票ヘッダー項目Data(ii).mstrHeaderNm16 & ","
        strOutData = strOutData & gudt帳票ヘッダー項目Data(ii).mstrHeaderNm17 & ","
        strOutData = strOutData & gudt帳票ヘッダー項目Data(ii).mstrHeaderNm18 & ","
        strOutData = strOutData & gudt帳票ヘッダー項目Data(ii).mstrHeaderNm19 & ","
        ' The EOSCD heading follows the same flag as the EOSCD column in the query, and stands at
        ' its place in the data line: after the 19th field, NM.
        If gintEOSCD = 1 Then
            strOutData = strOutData & "EOSCD ,"
        End If
        strOutData = strOutData & gudt帳票ヘッダー項目Data(ii).mstrHeaderNm20 & ","
        strOutData = strOutData & gudt帳票ヘッダー項目Data(ii).mstrHeaderNm21 & ","
        strOutData = strOutData & gudt帳票ヘッダー項目Data(ii).mstrHeaderNm22 & ","
        strOutData = strOutData & gudt帳票ヘッダー項目Data(ii).mstrHeaderNm23 & ","
        strOutData = strOutData & gudt帳票ヘッダー項目Data(ii).mstrHeaderNm24 & ","
        strOutData = strOutData & gudt帳票ヘッダー項目Data(ii).mstrHeaderNm25 & ","
        strOutData = strOutData & gudt帳票ヘッダー項目Data(ii).mstrHeaderNm26 & ","
        strOutData = strOutData & gudt帳票ヘッダー項目Data(ii).mstrHeaderNm27 & ","
        strOutData = strOutData & gudt帳票ヘッダー項目Data(ii).mstrHeaderNm28 & ","
        strOutData = strOutData & gudt帳票ヘッダー項目Data(ii).mstrHeaderNm29 & ","
        strOutData = strOutData & gudt帳票ヘッダー項目Data(ii).mstrHeaderNm30 & ","

        ' 備考 heads the last value of each data line, MEMO1, which is also written without a
        ' trailing comma.
        strOutData = strOutData & "備考"

        ' A failed write shows message 20 in a box and returns False, which stops subＣＳＶ書出処理
        ' before any detail line is written.
        If gobjCommDB.pfcCSV_Write_Item(gstrPGMID, True, strOutData) Then
            fncCSV_Write_Title = True
        Else
            With gobjCommDB                         '082
                If .FncGET_MSG(20, 20) Then   '082
                    MsgBox(.mstrMsg_1)
                End If
            End With
            fncCSV_Write_Title = False
        End If

    End Function

    '===============================================================================
    '   機能      : Ｃｓｖ 明細出力
    '                                                                   
    '   返り値    : 
    '   機能説明  : 
    '                                        
    '   備考      : 
    '===============================================================================
    Private Function fncCSV_Write_Item() As Boolean

        ' Writes one CSV line per row of gDBTableM in the query's sort order. It returns False at
        ' the first failed write, leaving the remaining rows unwritten; with no rows it writes
        ' nothing and returns True.
        Dim cnt As Integer

        cnt = 0

        ' The bar maximum is the row count and its position the current row number, so 250 rows
        ' move it from 1 to 250.
        gFrmプリント範囲.CntFP.mcntFPintPbar(0) = gDBTableM.Rows.Count
        gFrmプリント範囲.CntFP.mcntFPintPbar(1) = cnt
        fncCSV_Write_Item = True

        For Each r As DataRow In gDBTableM.Rows

            'レコード数のカウント
            cnt = cnt + 1
            gFrmプリント範囲.CntFP.mcntFPintPbar(1) = cnt
            gFrmプリント範囲.CntFP.cntsubFP_Disp(6) '20130802

            Dim strOutData As String

            strOutData = ""
            ' The value order must match fncCSV_Write_Title: 19 values up to NM, the optional
            ' EOSCD, 11 values up to BALANCE, then MEMO1. None is quoted, so each value is written
            ' exactly as its ToString gives it.
            strOutData = strOutData & r.Item("OTENPO").ToString & ","            '店舗
            strOutData = strOutData & r.Item("OTENPO_NM").ToString & ","            '店舗
            strOutData = strOutData & r.Item("DDATE").ToString & ","
            ' OTIME is converted with CInt and printed with format "0", so it appears as a plain
            ' integer without padding.
            strOutData = strOutData & Format(CInt(r.Item("OTIME")), "0") & ","
            strOutData = strOutData & r.Item("REGNO").ToString & ","
            strOutData = strOutData & r.Item("DENP").ToString & ","
            strOutData = strOutData & r.Item("STAT_NM").ToString & ","          ' 区分名
            ' A customer code above 0 is appended in parentheses: name N with code 123 gives
            ' "N(123)". Code 0 writes the name alone.
            If 0 < CLng(r.Item("KYAKU").ToString) Then
                strOutData = strOutData & r.Item("KYAKU_NM").ToString & "(" & r.Item("KYAKU").ToString & "),"                   '得意先
            Else
                strOutData = strOutData & r.Item("KYAKU_NM").ToString & ","            '得意先
            End If
            ' TEL is written as ="…" so a spreadsheet reads it as a text formula and keeps leading
            ' zeros: 0123 becomes ="0123".
            strOutData = strOutData & "=""" & r.Item("TEL").ToString & ""","
            strOutData = strOutData & r.Item("OTANTO").ToString & ","
            strOutData = strOutData & r.Item("OTANTO_NM").ToString & ","

            strOutData = strOutData & r.Item("BARCODE").ToString & ","
            strOutData = strOutData & r.Item("RDATE").ToString & ","
            strOutData = strOutData & r.Item("RETIME").ToString & ","
            strOutData = strOutData & r.Item("RTENPO").ToString & ","
            strOutData = strOutData & r.Item("RTENPO_NM").ToString & ","
            strOutData = strOutData & r.Item("GYO").ToString & ","
            strOutData = strOutData & r.Item("JAN").ToString & ","
            strOutData = strOutData & r.Item("NM").ToString & ","
            If gintEOSCD = 1 Then
                strOutData = strOutData & Format(CLng(r.Item("EOSCD")), "#0") & ","
            End If

            strOutData = strOutData & r.Item("SIIRE").ToString & ","
            strOutData = strOutData & r.Item("BUMON").ToString & ","
            strOutData = strOutData & r.Item("KOSU").ToString & ","
            ' With gintIni下代表示 = 0 the cost columns DKINS and DKEIS are written empty, but their
            ' commas keep every later column in its place.
            If gintIni下代表示 = 0 Then
                strOutData = strOutData & ","
            Else
                strOutData = strOutData & r.Item("DKINS").ToString & ","
            End If
            ' UKINS, NEBKS, URKEIS and URKEI are written in every case; only the two cost columns
            ' depend on gintIni下代表示.
            strOutData = strOutData & r.Item("UKINS").ToString & ","
            strOutData = strOutData & r.Item("NEBKS").ToString & ","
            strOutData = strOutData & r.Item("URKEIS").ToString & ","
            strOutData = strOutData & r.Item("URKEI").ToString & ","
            If gintIni下代表示 = 0 Then
                strOutData = strOutData & ","
            Else
                strOutData = strOutData & r.Item("DKEIS").ToString & ","
            End If

            ' RECEIVED and BALANCE are the values derived in the outer query from the payment sums
            ' of G, not columns read from REQODR.
            strOutData = strOutData & r.Item("RECEIVED").ToString & ","
            strOutData = strOutData & r.Item("BALANCE").ToString & ","

            strOutData = strOutData & r.Item("MEMO1").ToString

            ' Only a failed write acts: message 20 is shown in a box and the function returns
            ' False at once.
            If gobjCommDB.pfcCSV_Write_Item(gstrPGMID, True, strOutData) Then
            Else
                With gobjCommDB                         '082
                    If .FncGET_MSG(20, 20) Then   '082
                        MsgBox(.mstrMsg_1)
                    End If
                End With
                fncCSV_Write_Item = False
                Exit Function
            End If
        Next

    End Function

    '===============================================================================
    '   機能      : Ｃｓｖ 出力ヘッダー ファイル１レコード出力
    '                                                                   
    '   返り値    : 
    '   機能説明  : 
    '                                        
    '   備考      : 
    '===============================================================================
    Private Function FncCSV_Write(ByVal strData As String) As Boolean

        ' Writes one line with the True flag and returns False after showing message 20 in a box
        ' when the write fails.
        FncCSV_Write = True
        If gobjCommDB.pfcCSV_Write_Item(gstrPGMID, True, strData) Then
        Else
            With gobjCommDB                         '082
                If .FncGET_MSG(20, 20) Then   '082
                    MsgBox(.mstrMsg_1)
                End If
            End With
            FncCSV_Write = False
        End If

    End Function

#Region "Xml関連 Sub"
    ''' <summary>
    ''' XMLファイルの読込
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub subXml_画面定義_Read()

        'カレントパス取得
        mstrXml画面定義_File = gstrAPL_PATH & mstr画面定義_File

        Dim objReader As System.IO.StreamReader

        ' An existing file is read. A missing one is first written with the defaults of
        ' subXML_NoFile and then parsed from the values already in mXml画面定義, without reading the
        ' new file back.
        If File.Exists(mstrXml画面定義_File) Then
            '' ファイルをオープン
            objReader = New System.IO.StreamReader(mstrXml画面定義_File, Shift_JIS)
            ' Parsing by subXml_to_項目Data is inside the Try, so a bad number in the file ends in
            ' the same message and close as malformed XML.
            Try
                'シリアル化を使用して保存データを読み込む
                Dim xmlSettings As New XmlReaderSettings
                ' DTD processing is refused and no resolver is set, so the reader fetches no
                ' external entities while deserializing.
                xmlSettings.DtdProcessing = DtdProcessing.Prohibit
                xmlSettings.XmlResolver = Nothing
                ' Elements missing from the file leave their XmlData fields Nothing;
                ' subXml_to_項目Data accepts that only for 年月日５, 店舗１ and テンダー.
                mXml画面定義 = CType(serializer.Deserialize(XmlReader.Create(objReader, xmlSettings)), XmlData)
                ' ファイルクローズ
                objReader.Close()
                ' XML の内容すべてを項目Dataにセット
                Call subXml_to_項目Data()
            Catch ex As Exception
                With gobjCommDB
                    If .FncGET_MSG(90, 90) Then                  '007
                        MsgBox(.mstrMsg_1)
                    End If
                End With

                ' The reader is closed here as well, because the exception can come before the
                ' close inside the Try. Closing the form while Load is running disposes it, which
                ' Load and Shown both check.
                objReader.Close()
                Me.Close()

            End Try


        Else
            'XMLファイルが存在しない場合は新規に作る
            Call subXML_NoFile()   'Xmlファイルが存在しない場合 Xml ファイルへ書き込み

            ' XML の内容すべてを項目Dataにセット
            Call subXml_to_項目Data()
        End If

    End Sub

    ''' <summary>
    ''' XMLファイルが存在しない場合 Xml ファイルへ書き込み
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub subXML_NoFile()

        ' Xml名称 is a column legend and is never parsed; its names match the indexes read by
        ' sub各項目定義変換処理, from Name at 1 and Flag at 2 up to Memo1 at 17 and Meno2 at 18.
        mXml画面定義.Xml名称 = "Dummy,Name           ,Flag,Key,PosX,PosY,Inde,Tabs,Home,Order,Note,NoteContents          ,ToTxtFlag,InitFrom,     InitTo       ,NnsMaxByte,CopyFlag,Memo1                                                      ,Meno2             ,"
        mXml画面定義.Xmlタイトル = "Dummy,           ,0001,000,0000,0000,0000,0000,0999,00000,0000,                      ,000000000,0000000000000,0000000000000,0000000000,00000000,売上モニター                                        ,                  ,"
        ' Xml店舗 gives Flag 1, Key 3, position 220,110, Home 3, ToTxtFlag 1, range 0 to 99999 and
        ' at most 5 bytes.
        mXml画面定義.Xml店舗 = "Dummy,売上店舗*:     ,0001,003,0220,0110,0001,0001,0003,00000,0000,店舗                  ,000000001,0000000000000,0000000099999,0000000005,00000001,売上店舗を設定してください。　０－９９９９９                   ,                  ,"
        mXml画面定義.Xml年月 = "Dummy,基準年月*:     ,0000,000,0220,0160,0000,0000,0900,00000,0002,年月                  ,000000001,0000000000000,0000000999999,0000000008,00000000,年月を設定してください。                                   ,                  ,"
        mXml画面定義.Xml日付 = "Dummy,処理日*:       ,0001,001,0220,0160,0002,0001,0900,00000,0002,日付                  ,000000001,0000000000000,0000088888888,0000000010,00000001,範囲日付を設定してください。                                   ,                  ,"
        mXml画面定義.Xml大分類 = "Dummy,大分類*:     ,0000,004,0220,0215,0000,0000,0007,00000,0000,大分類                ,000000001,0000000000000,0000000009999,0000000004,00000001,大分類を設定してください。　０－９９９９                   ,                  ,"
        mXml画面定義.Xml分類 = "Dummy,分類*:         ,0000,005,0220,0200,0000,0000,0006,00000,0000,分類                  ,000000001,0000000000000,0000000009999,0000000004,00000001,分類を設定してください。　０－９９９９                     ,                  ,"
        mXml画面定義.Xml部門 = "Dummy,部門*:      　 ,0000,006,0220,0250,0000,0000,0005,00000,0000,部門                  ,000000001,0000000000000,0000000009999,0000000004,00000001,部門を設定してください。　０－９９９９                     ,                  ,"
        mXml画面定義.Xml仕入先 = "Dummy,仕入先*:     ,0000,007,0220,0210,0000,0000,0008,00000,0000,仕入先                ,000000001,0000000000000,0000000999999,0000000006,00000001,仕入先を設定してください。　０－９９９９９９               ,                  ,"
        mXml画面定義.Xmlメーカー = "Dummy,メーカー*: ,0000,008,0220,0350,0000,0000,0009,00000,0000,メーカー              ,000000001,0000000000000,0000999999999,0000000009,00000001,メーカーを設定してください。　０－９９９９９９９９９       ,                  ,"
        mXml画面定義.Xml商品 = "Dummy,商品*:         ,0000,010,0220,0415,0000,0000,0101,00000,0000,商品　　              ,000000001,0000000000000,9999999999999,0000000013,00000001,商品を設定してください。　０－９９９９９９９９９           ,                  ,"
        mXml画面定義.Xml得意先 = "Dummy,顧客*:       ,0001,012,0220,0210,0003,0001,0022,00000,0000,得意先　              ,000000001,0000000000000,9999999999999,0000000013,00000001,得意先を設定してください。　０－９９９９９９９９９         ,                  ,"
        mXml画面定義.Xml担当者 = "Dummy,担当者*:   　,0001,011,0220,0460,0008,0001,0014,00000,0000,担当者　　            ,000000001,0000000000000,9999999999999,0000000013,00000001,担当者を設定してください。　０－９９９９９９９９９         ,                  ,"
        mXml画面定義.Xmlクラス = "Dummy,クラス*:   　,0000,009,0220,0498,0000,0000,0023,00000,0000,クラス　　            ,000000001,0000000000000,0000000009999,0000000004,00000001,クラスを設定してください。　０－９９９９                   ,                  ,"
        mXml画面定義.Xml委託 = "Dummy,取引区分 :     ,0001,019,0220,0260,0004,0001,0999,00000,0001,1:売上 2:返品　　　　 ,000000001,0000000000001,0000000000002,0000000001,00000000,売上区分を設定してください　１or２　             　　　,                  ,"
        mXml画面定義.Xmlレポート = "Dummy,伝票番号 : ,0001,015,0220,0360,0006,0001,0999,00000,0000,伝票番号              ,000000001,000000000000 ,0000009999999,0000000008,00000000,対象伝票番号を設定してください。　０－９９９９９９９９  　　       ,                  ,"
        mXml画面定義.Xmlレジ = "Dummy,レジ番号 :     ,0001,020,0220,0310,0005,0001,0999,00000,0000,レジ番号　            ,000000001,0000000000000,0000000009999,0000000004,00000001,レジ番号を設定してください。　０－９９９９  　　      　　 ,                  ,"
        ' 品番 keeps its limits as text, a blank lower bound and "zzzzzzzzzzzzzzz" as upper bound,
        ' which sub各項目定義変換処理 does not pass to CLng.
        mXml画面定義.Xml品番 = "Dummy,品番*: 　　　　,0000,021,0220,0436,0000,0000,0030,00000,0000,品番番号　            ,000000001,           ,zzzzzzzzzzzzzzz,0000000015,00000001,品番を設定してください。　　　　　　　　　　　　     　　  ,                  ,"
        mXml画面定義.Xmlカラー = "Dummy,会社*:   　　,0000,021,0220,0220,0000,0000,1391,00000,0000,会社　　　            ,000000001,0000000000000,0000000009999,0000000003,00000001,会社番号を設定してください。　　　　　　　　　　　　     ,                  ,"
        mXml画面定義.Xmlサイズ = "Dummy,船名*:   　　,0000,021,0220,0270,0000,0000,1392,00000,0000,船名　                ,000000001,0000000000000,0000000009999,0000000003,00000001,船名番号を設定してください。　　　　　　　　　　　　     ,                  ,"
        mXml画面定義.Xml季節 = "Dummy,部署*:     　　,0000,021,0220,0320,0000,0000,1393,00000,0000,部署　　              ,000000001,0000000000000,0000000009999,0000000001,00000001,部署番号を設定してください。　　　　　　　　　　　　   ,                  ,"
        mXml画面定義.Xml年月日 = "Dummy,  伝票日付*: ,0000,001,0220,0410,0000,0000,0900,00000,0002,年月日                ,000000001,0000000000000,0000099999999,0000000010,00000000,伝票日付を設定してください。                                 ,                  ,"
        mXml画面定義.Xml年月日２ = "Dummy,売上期間*: ,0000,001,0220,0265,0000,0000,0900,00000,0002,年月日                ,000000001,0000000000000,0000099999999,0000000008,00000000,売上対象期間を設定してください。                                 ,                  ,"
        mXml画面定義.Xml年月日３ = "Dummy,年月日３*: ,0000,001,0220,0486,0000,0000,0900,00000,0002,年月日                ,000000001,0000000000000,0000099999999,0000000008,00000000,年月日を設定してください。                                 ,                  ,"
        mXml画面定義.Xml年月日４ = "Dummy,年月日４*: ,0000,001,0220,0536,0000,0000,0900,00000,0002,年月日                ,000000001,0000000000000,0000099999999,0000000008,00000000,年月日を設定してください。                                 ,                  ,"
        mXml画面定義.Xml年月日５ = "Dummy,年月日５*: ,0000,001,0220,0536,0000,0000,0900,00000,0002,年月日                ,000000001,0000000000000,0000099999999,0000000008,00000000,年月日を設定してください。                                 ,                  ,"
        mXml画面定義.Xml店舗１ = "Dummy,移動先店舗*: ,0000,003,0220,0210,0000,0000,0003,00001,0000,店舗                  ,000000001,0000000000000,0000000099999,0000000005,00000001,移動先店舗を設定してください。　０－９９９９９                   ,                  ,"
        mXml画面定義.Xmlテンダー = "Dummy,テンダー*: ,0001,003,0220,0410,0007,0001,1307,00001,0000,テンダー              ,000000001,0000000000001,0000000000010,0000000003,00000000,テンダーを設定してください。　０－９９９                   ,                  ,"

        ' Check and radio strings: index 1 flag, 2 group caption, 3 to 6 group position and size,
        ' then eight boxes of flag, X, Y and caption at indexes 7 to 38. Xmlチェック1 enables its
        ' first three boxes and disables the other five.
        mXml画面定義.Xmlチェック1 = "Dummy,0,区分選択  　,220,500,590,062,1,100,024,取置中　,1,250,024,引渡済み,1,400,024,取消済み,0,788,024,box4    ,0,588,024,box5    ,0,588,024,box6            ,0,588,014,box7,0,588,014,box8,"
        mXml画面定義.Xmlチェック2 = "Dummy,0,０を印字する,220,500,590,062,1,152,024,数量０を印字する,0,388,024,店舗合計,0,588,024,box3    ,0,788,024,box4    ,0,588,024,box5    ,0,588,024,box6    ,0,588,014,box7,0,588,014,box8,"


        ' The radio strings begin with a full-width space before Dummy; index 0 is never read, so
        ' this has no effect.
        mXml画面定義.Xmlラジオ1 = "　Dummy,0,縦軸項目　　,820,100,180,250,1,040,030,売上数  ,1,040,055,売上額  ,1,040,080,仕入数  ,1,040,105,仕入額  ,1,040,130,在庫数　,1,040,155,在庫額　        ,1,040,180,粗利益率,1,040,205,粗利益額,"
        mXml画面定義.Xmlラジオ2 = "　Dummy,0,期間指定    ,010,100,200,300,1,040,040,日 次   ,1,040,080,週      ,1,040,120,月　次  ,1,040,160,４半期  ,1,040,200,年　次  ,1,040,240,期間指定        ,0,588,014,box7,0,588,014,box8,"
        mXml画面定義.Xmlラジオ3 = "　Dummy,0,横軸項目    ,820,360,180,250,1,040,030,売上数  ,1,040,055,売上額  ,1,040,080,仕入数  ,1,040,105,仕入額  ,1,040,130,在庫数　,1,040,155,在庫額　        ,1,040,180,粗利益率,1,040,205,粗利益額,"

        ' Header strings: index 0 is a tag, read with Trim, and indexes 1 to 30 are headings. The
        ' default B row fills headings 1 to 19 and leaves 20 to 30 empty.
        mXml画面定義.Xml帳票ヘッダーA = "帳表 ,伝票日付,時刻,Reg,伝票番号,区分,得意先,担当者,行,商品コード,仕入先,部門,名　称,数量,原単価,売単価,値引,売上合計,税抜売上,原価合計,,,,,,,,,,,,,"
        mXml画面定義.Xml帳票ヘッダーB = "CSV  ,伝票日付,時刻,Reg,伝票番号,区分,得意先,担当者,行,商品コード,仕入先,部門,名　称,数量,原単価,売単価,値引,売上合計,税抜売上,原価合計,,,,,,,,,,,,,"
        mXml画面定義.Xml帳票ヘッダーC = "Dummy,合計数量,合計金額,入金１,金額１,入金２,金額２,入金３,金額３,入金４,金額４,入金５,金額５,,,,,,,,,,,,,,,,,,,,"
        mXml画面定義.Xml帳票ヘッダーD = "Dummy,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,,"
        mXml画面定義.Xmlプリンター = ""

        ' Xml ファイルへ書き込み
        Dim objStreamWriter As New StreamWriter(mstrXml画面定義_File, False, Shift_JIS)
        'シリアル化して書き込み
        serializer.Serialize(objStreamWriter, mXml画面定義)
        ' ファイルクローズ
        objStreamWriter.Close()

    End Sub

    ''' <summary>
    ''' Splits each definition string on commas and passes the parts with a target slot to the
    ''' matching converter. The converters read fixed indexes, so an item string needs 19 parts, a
    ''' check or radio string 39 and a header string 31; fewer raise IndexOutOfRangeException.
    ''' </summary>
    Private Sub subXml_to_項目Data()

        ''  配列に画面初期値を設定する
        '// タイトル
        gudt項目Data(0).mintHome = 14
        ' Slot 0 takes the title row; its Memo1 is the title Shown turns into gHeaderTitle.
        Dim Titleary() As String = Split(mXml画面定義.Xmlタイトル, ",")
        Call sub各項目定義変換処理(Titleary, 0)
        '' 店舗
        Dim Tenary() As String = Split(mXml画面定義.Xml店舗, ",")
        Call sub各項目定義変換処理(Tenary, C_店舗)
        '' 年月
        Dim Nengary() As String = Split(mXml画面定義.Xml年月, ",")
        Call sub各項目定義変換処理(Nengary, C_年月)
        '' 日付
        Dim Hizukeary() As String = Split(mXml画面定義.Xml日付, ",")
        Call sub各項目定義変換処理(Hizukeary, C_日付)
        '' 大分類
        Dim Dbuncyu() As String = Split(mXml画面定義.Xml大分類, ",")
        Call sub各項目定義変換処理(Dbuncyu, C_大分)
        '' 分類
        Dim Buncyu() As String = Split(mXml画面定義.Xml分類, ",")
        Call sub各項目定義変換処理(Buncyu, C_分類)
        '' 部門
        Dim Bumon() As String = Split(mXml画面定義.Xml部門, ",")
        Call sub各項目定義変換処理(Bumon, C_部門)
        '' 仕入先
        Dim SIIRE() As String = Split(mXml画面定義.Xml仕入先, ",")
        Call sub各項目定義変換処理(SIIRE, C_仕入先)
        '' メーカー
        Dim Maker() As String = Split(mXml画面定義.Xmlメーカー, ",")
        Call sub各項目定義変換処理(Maker, C_メーカー)
        '' 商品
        Dim SYOHN() As String = Split(mXml画面定義.Xml商品, ",")
        Call sub各項目定義変換処理(SYOHN, C_商品)
        '' 得意先
        Dim KYAKU() As String = Split(mXml画面定義.Xml得意先, ",")
        Call sub各項目定義変換処理(KYAKU, C_得意先)
        '' 担当者
        Dim TANTO() As String = Split(mXml画面定義.Xml担当者, ",")
        Call sub各項目定義変換処理(TANTO, C_担当者)
        '' クラス
        Dim CLASS1() As String = Split(mXml画面定義.Xmlクラス, ",")
        Call sub各項目定義変換処理(CLASS1, C_クラス)
        '' 委託
        Dim ITAKU() As String = Split(mXml画面定義.Xml委託, ",")
        Call sub各項目定義変換処理(ITAKU, C_委託)
        '  レポート1
        Dim Report1() As String = Split(mXml画面定義.Xmlレポート, ",")
        Call sub各項目定義変換処理(Report1, C_レポート)
        '' レジ
        Dim Renum() As String = Split(mXml画面定義.Xmlレジ, ",")
        Call sub各項目定義変換処理(Renum, C_レジ)
        '' 品番
        Dim Hinbanary() As String = Split(mXml画面定義.Xml品番, ",")
        Call sub各項目定義変換処理(Hinbanary, C_品番)
        '' カラー
        Dim Colorary() As String = Split(mXml画面定義.Xmlカラー, ",")
        Call sub各項目定義変換処理(Colorary, C_カラー)
        '' サイズ
        Dim Sizeary() As String = Split(mXml画面定義.Xmlサイズ, ",")
        Call sub各項目定義変換処理(Sizeary, C_サイズ)
        '' 季節
        Dim Kisetuary() As String = Split(mXml画面定義.Xml季節, ",")
        Call sub各項目定義変換処理(Kisetuary, C_季節)  '
        ' 伝票日付
        Dim Denpyou() As String = Split(mXml画面定義.Xml年月日, ",")
        Call sub各項目定義変換処理(Denpyou, C_年月日)  '
        Dim Denpyou2() As String = Split(mXml画面定義.Xml年月日２, ",")
        Call sub各項目定義変換処理(Denpyou2, C_年月日２)  '
        Dim Denpyou3() As String = Split(mXml画面定義.Xml年月日３, ",")
        Call sub各項目定義変換処理(Denpyou3, C_年月日３)  '
        Dim Denpyou4() As String = Split(mXml画面定義.Xml年月日４, ",")
        Call sub各項目定義変換処理(Denpyou4, C_年月日４)  '

        ' Comparing a String to Nothing with = is also True for an empty string, so a missing or
        ' empty 年月日５, 店舗１ or テンダー is skipped and its slot keeps what it held.
        If mXml画面定義.Xml年月日５ = Nothing Then
        Else
            Dim Denpyou5() As String = Split(mXml画面定義.Xml年月日５, ",")
            Call sub各項目定義変換処理(Denpyou5, C_年月日４)  '
        End If

        If mXml画面定義.Xml店舗１ = Nothing Then
        Else
            Dim TENPO1() As String = Split(mXml画面定義.Xml店舗１, ",")
            ' 店舗１ fills slot 27, whose Flag EditFilter reads for the 移動先店舗 range.
            Call sub各項目定義変換処理(TENPO1, C_店舗１)  '
        End If

        If mXml画面定義.Xmlテンダー = Nothing Then
        Else
            Dim Tenda() As String = Split(mXml画面定義.Xmlテンダー, ",")
            Call sub各項目定義変換処理(Tenda, C_テンダー)  '
        End If

        '' チェックボックス選択
        Dim Chkary1() As String = Split(mXml画面定義.Xmlチェック1, ",")
        ' Check groups 1 and 2 come from Xmlチェック1 and 2, and radio groups 1 to 3 from Xmlラジオ1 to
        ' 3, all with the same index layout.
        Call subチェックボックス定義変換処理(Chkary1, C_チェック1)
        Dim Chkary2() As String = Split(mXml画面定義.Xmlチェック2, ",")
        Call subチェックボックス定義変換処理(Chkary2, C_チェック2)
        '' ラジオボックス選択
        Dim Rdoary1() As String = Split(mXml画面定義.Xmlラジオ1, ",")
        Call subラジオボックス定義変換処理(Rdoary1, C_ラジオ1)
        Dim Rdoary2() As String = Split(mXml画面定義.Xmlラジオ2, ",")
        Call subラジオボックス定義変換処理(Rdoary2, C_ラジオ2)
        Dim Rdoary3() As String = Split(mXml画面定義.Xmlラジオ3, ",")
        Call subラジオボックス定義変換処理(Rdoary3, C_ラジオ3)
        ''帳票ヘッダー定義
        Dim Hdcvsary1() As String = Split(mXml画面定義.Xml帳票ヘッダーA, ",")
        ' Header rows A to D fill entries 1 to 4 in that order.
        Call sub帳票ヘッダー項目定義変換処理(Hdcvsary1, C_ヘッダー1)

        Dim Hdcvsary2() As String = Split(mXml画面定義.Xml帳票ヘッダーB, ",")
        Call sub帳票ヘッダー項目定義変換処理(Hdcvsary2, C_ヘッダー2)

        Dim Hdcvsary3() As String = Split(mXml画面定義.Xml帳票ヘッダーC, ",")
        Call sub帳票ヘッダー項目定義変換処理(Hdcvsary3, C_ヘッダー3)

        Dim Hdcvsary4() As String = Split(mXml画面定義.Xml帳票ヘッダーD, ",")
        Call sub帳票ヘッダー項目定義変換処理(Hdcvsary4, C_ヘッダー4)
        ''プリンター定義
        gstrPrinterNm = mXml画面定義.Xmlプリンター
        ''コマンド項目定義
        Dim Commandary() As String = Split(mstrCommand, ",")
        ' Up to five comma-separated command-line parts become gudtCommandData(1) to (5); an empty
        ' command line splits into one empty part, so entry 1 becomes an empty string.
        Call subＣｏｍｍａｎｄ項目定義変換処理(Commandary)

    End Sub

    ''' <summary>
    ''' Copies one split group string into entry intWk field by field. Flags pass through CBool, so
    ''' "1" gives True and "0" gives False; positions and sizes pass through CInt; box captions are
    ''' trimmed, the group caption is not.
    ''' </summary>
    Private Sub subチェックボックス定義変換処理(ByVal strData() As String, ByVal intWk As Integer)

        gudtチェックボックス項目Data(intWk).mintFlag = CInt(strData(1))               'チェックボックスＩｄ
        gudtチェックボックス項目Data(intWk).mstrGbxNm = strData(2)               'チェックボックス名称フラグ
        gudtチェックボックス項目Data(intWk).mintLocationX = CInt(strData(3))             'チェックボックス名称ポジションX
        gudtチェックボックス項目Data(intWk).mintLocationY = CInt(strData(4))             'チェックボックス名称ポジションY
        gudtチェックボックス項目Data(intWk).mintSizeWidth = CInt(strData(5))             'チェックボックス幅
        gudtチェックボックス項目Data(intWk).mintSizeHeight = CInt(strData(6))             'チェックボックス高さ

        gudtチェックボックス項目Data(intWk).mblnchkNm1Flag = CBool(strData(7))           'チェックボックス名１フラグ
        gudtチェックボックス項目Data(intWk).mintchkNm1_X = CInt(strData(8))             'チェックボックス名１X座標
        gudtチェックボックス項目Data(intWk).mintchkNm1_Y = CInt(strData(9))             'チェックボックス名１Ｙ座標
        gudtチェックボックス項目Data(intWk).mstrchkNm1 = strData(10).Trim             'チェックボックス名１名
        gudtチェックボックス項目Data(intWk).mblnchkNm2Flag = CBool(strData(11))          'チェックボックス名２フラグ
        gudtチェックボックス項目Data(intWk).mintchkNm2_X = CInt(strData(12))            'チェックボックス名２Ｘ座標
        gudtチェックボックス項目Data(intWk).mintchkNm2_Y = CInt(strData(13))            'チェックボックス名２Ｙ座標
        gudtチェックボックス項目Data(intWk).mstrchkNm2 = strData(14).Trim          'チェックボックス名２名
        gudtチェックボックス項目Data(intWk).mblnchkNm3Flag = CBool(strData(15))          'チェックボックス名３フラグ
        gudtチェックボックス項目Data(intWk).mintchkNm3_X = CInt(strData(16))            'チェックボックス名３Ｘ座標
        gudtチェックボックス項目Data(intWk).mintchkNm3_Y = CInt(strData(17))            'チェックボックス名３Ｙ座標
        gudtチェックボックス項目Data(intWk).mstrchkNm3 = strData(18).Trim          'チェックボックス名３名
        gudtチェックボックス項目Data(intWk).mblnchkNm4Flag = CBool(strData(19))          'チェックボックス名４フラグ
        gudtチェックボックス項目Data(intWk).mintchkNm4_X = CInt(strData(20))            'チェックボックス名４Ｘ座標
        gudtチェックボックス項目Data(intWk).mintchkNm4_Y = CInt(strData(21))            'チェックボックス名４Ｙ座標
        gudtチェックボックス項目Data(intWk).mstrchkNm4 = strData(22).Trim          'チェックボックス名４名
        gudtチェックボックス項目Data(intWk).mblnchkNm5Flag = CBool(strData(23))           'チェックボックス名5フラグ
        gudtチェックボックス項目Data(intWk).mintchkNm5_X = CInt(strData(24))             'チェックボックス名5X座標
        gudtチェックボックス項目Data(intWk).mintchkNm5_Y = CInt(strData(25))             'チェックボックス名5Ｙ座標
        gudtチェックボックス項目Data(intWk).mstrchkNm5 = strData(26).Trim          'チェックボックス名5名
        gudtチェックボックス項目Data(intWk).mblnchkNm6Flag = CBool(strData(27))          'チェックボックス名6フラグ
        gudtチェックボックス項目Data(intWk).mintchkNm6_X = CInt(strData(28))           'チェックボックス名6X座標
        gudtチェックボックス項目Data(intWk).mintchkNm6_Y = CInt(strData(29))           'チェックボックス名6Ｙ座標
        gudtチェックボックス項目Data(intWk).mstrchkNm6 = strData(30).Trim          'チェックボックス名6名
        gudtチェックボックス項目Data(intWk).mblnchkNm7Flag = CBool(strData(31))          'チェックボックス名7フラグ
        gudtチェックボックス項目Data(intWk).mintchkNm7_X = CInt(strData(32))           'チェックボックス名7X座標
        gudtチェックボックス項目Data(intWk).mintchkNm7_Y = CInt(strData(33))           'チェックボックス名7Ｙ座標
        gudtチェックボックス項目Data(intWk).mstrchkNm7 = strData(34).Trim          'チェックボックス名7名
        gudtチェックボックス項目Data(intWk).mblnchkNm8Flag = CBool(strData(35))          'チェックボックス名8フラグ
        gudtチェックボックス項目Data(intWk).mintchkNm8_X = CInt(strData(36))           'チェックボックス名8X座標
        gudtチェックボックス項目Data(intWk).mintchkNm8_Y = CInt(strData(37))           'チェックボックス名8Ｙ座標
        gudtチェックボックス項目Data(intWk).mstrchkNm8 = strData(38).Trim          'チェックボックス名8名

    End Sub

    ''' <summary>
    ''' Same index layout and conversions as the check-box converter, written into gudtラジオボックス項目Data
    ''' instead.
    ''' </summary>
    Private Sub subラジオボックス定義変換処理(ByVal strData() As String, ByVal intWk As Integer)

        gudtラジオボックス項目Data(intWk).mintFlag = CInt(strData(1))               'チェックボックスＩｄ
        gudtラジオボックス項目Data(intWk).mstrGbxNm = strData(2)               'チェックボックス名称フラグ
        gudtラジオボックス項目Data(intWk).mintLocationX = CInt(strData(3))             'チェックボックス名称ポジションX
        gudtラジオボックス項目Data(intWk).mintLocationY = CInt(strData(4))             'チェックボックス名称ポジションY
        gudtラジオボックス項目Data(intWk).mintSizeWidth = CInt(strData(5))             'チェックボックス幅
        gudtラジオボックス項目Data(intWk).mintSizeHeight = CInt(strData(6))             'チェックボックス高さ

        gudtラジオボックス項目Data(intWk).mblnchkNm1Flag = CBool(strData(7))           'チェックボックス名１フラグ
        gudtラジオボックス項目Data(intWk).mintchkNm1_X = CInt(strData(8))             'チェックボックス名１X座標
        gudtラジオボックス項目Data(intWk).mintchkNm1_Y = CInt(strData(9))             'チェックボックス名１Ｙ座標
        gudtラジオボックス項目Data(intWk).mstrchkNm1 = strData(10).Trim            'チェックボックス名１名
        gudtラジオボックス項目Data(intWk).mblnchkNm2Flag = CBool(strData(11))          'チェックボックス名２フラグ
        gudtラジオボックス項目Data(intWk).mintchkNm2_X = CInt(strData(12))            'チェックボックス名２Ｘ座標
        gudtラジオボックス項目Data(intWk).mintchkNm2_Y = CInt(strData(13))            'チェックボックス名２Ｙ座標
        gudtラジオボックス項目Data(intWk).mstrchkNm2 = strData(14).Trim          'チェックボックス名２名
        gudtラジオボックス項目Data(intWk).mblnchkNm3Flag = CBool(strData(15))          'チェックボックス名３フラグ
        gudtラジオボックス項目Data(intWk).mintchkNm3_X = CInt(strData(16))            'チェックボックス名３Ｘ座標
        gudtラジオボックス項目Data(intWk).mintchkNm3_Y = CInt(strData(17))            'チェックボックス名３Ｙ座標
        gudtラジオボックス項目Data(intWk).mstrchkNm3 = strData(18).Trim          'チェックボックス名３名
        gudtラジオボックス項目Data(intWk).mblnchkNm4Flag = CBool(strData(19))          'チェックボックス名４フラグ
        gudtラジオボックス項目Data(intWk).mintchkNm4_X = CInt(strData(20))            'チェックボックス名４Ｘ座標
        gudtラジオボックス項目Data(intWk).mintchkNm4_Y = CInt(strData(21))            'チェックボックス名４Ｙ座標
        gudtラジオボックス項目Data(intWk).mstrchkNm4 = strData(22).Trim          'チェックボックス名４名
        gudtラジオボックス項目Data(intWk).mblnchkNm5Flag = CBool(strData(23))           'チェックボックス名5フラグ
        gudtラジオボックス項目Data(intWk).mintchkNm5_X = CInt(strData(24))             'チェックボックス名5X座標
        gudtラジオボックス項目Data(intWk).mintchkNm5_Y = CInt(strData(25))             'チェックボックス名5Ｙ座標
        gudtラジオボックス項目Data(intWk).mstrchkNm5 = strData(26).Trim          'チェックボックス名5名
        gudtラジオボックス項目Data(intWk).mblnchkNm6Flag = CBool(strData(27))          'チェックボックス名6フラグ
        gudtラジオボックス項目Data(intWk).mintchkNm6_X = CInt(strData(28))           'チェックボックス名6X座標
        gudtラジオボックス項目Data(intWk).mintchkNm6_Y = CInt(strData(29))           'チェックボックス名6Ｙ座標
        gudtラジオボックス項目Data(intWk).mstrchkNm6 = strData(30).Trim          'チェックボックス名6名
        gudtラジオボックス項目Data(intWk).mblnchkNm7Flag = CBool(strData(31))          'チェックボックス名7フラグ
        gudtラジオボックス項目Data(intWk).mintchkNm7_X = CInt(strData(32))           'チェックボックス名7X座標
        gudtラジオボックス項目Data(intWk).mintchkNm7_Y = CInt(strData(33))           'チェックボックス名7Ｙ座標
        gudtラジオボックス項目Data(intWk).mstrchkNm7 = strData(34).Trim          'チェックボックス名7名
        gudtラジオボックス項目Data(intWk).mblnchkNm8Flag = CBool(strData(35))          'チェックボックス名8フラグ
        gudtラジオボックス項目Data(intWk).mintchkNm8_X = CInt(strData(36))           'チェックボックス名8X座標
        gudtラジオボックス項目Data(intWk).mintchkNm8_Y = CInt(strData(37))           'チェックボックス名8Ｙ座標
        gudtラジオボックス項目Data(intWk).mstrchkNm8 = strData(38).Trim          'チェックボックス名8名

    End Sub

    ''' <summary>
    ''' Converts one split item string into slot intWk of gudt項目Data. Indexes 1 to 18 follow the
    ''' legend in Xml名称, and every numeric part goes through CInt or CLng, so "0001" becomes 1.
    ''' </summary>
    Private Sub sub各項目定義変換処理(ByVal strData() As String, ByVal intWk As Integer)

        ' Flag 1 is what switches on the store, date, register, customer and operator ranges in
        ' EditFilter.
        gudt項目Data(intWk).mstrName = strData(1)
        gudt項目Data(intWk).mintFlag = CInt(strData(2))
        gudt項目Data(intWk).mintKey = CInt(strData(3))
        gudt項目Data(intWk).mintPosX = CInt(strData(4))
        gudt項目Data(intWk).mintPosY = CInt(strData(5))
        gudt項目Data(intWk).mintIndex = CInt(strData(6))
        gudt項目Data(intWk).mintTabStop = CInt(strData(7))
        gudt項目Data(intWk).mintHome = CInt(strData(8))
        gudt項目Data(intWk).mintOrder = CInt(strData(9))
        gudt項目Data(intWk).mintNoteFlag = CInt(strData(10))
        gudt項目Data(intWk).mstrNoteContents = strData(11)

        'キー項目のときのみ To 側テキストを使用
        If gudt項目Data(intWk).mintFlag = 1 Then
            gudt項目Data(intWk).mintToTxtFlag = CInt(strData(12))
        Else
            ' With ToTxtFlag 0 the date To value in EditFilter stays 0, so that date range adds no
            ' condition.
            gudt項目Data(intWk).mintToTxtFlag = 0
        End If

        ' Only 品番 keeps its limits as strings, because its default upper bound is letters; every
        ' other item needs numeric limits, and "0000000099999" becomes 99999.
        If intWk = C_品番 Then
            gudt項目Data(intWk).mstrInitFrom = strData(13)
            gudt項目Data(intWk).mstrInitTo = strData(14).Trim
        Else

            gudt項目Data(intWk).mlngInitFrom = CLng(strData(13))
            gudt項目Data(intWk).mlngInitTo = CLng(strData(14))
        End If
        gudt項目Data(intWk).mintNnsMaxByte = CInt(strData(15))
        gudt項目Data(intWk).mintCopyFlag = CInt(strData(16))
        gudt項目Data(intWk).mstrMemo1 = strData(17)
        gudt項目Data(intWk).mstrMemo2 = strData(18)

    End Sub



    ''' <summary>
    ''' Maps part i to gudtCommandData(i + 1) for i from 0 to 4. Parts beyond the fifth are ignored,
    ''' and entries with no matching part keep their earlier value.
    ''' </summary>
    Private Sub subＣｏｍｍａｎｄ項目定義変換処理(ByVal strData() As String)

        Dim i As Integer

        For i = 0 To strData.GetUpperBound(0)
            Select Case i
                Case 0
                    gudtCommandData(1).mstrCommand = strData(0)
                Case 1
                    gudtCommandData(2).mstrCommand = strData(1)
                Case 2
                    gudtCommandData(3).mstrCommand = strData(2)
                Case 3
                    gudtCommandData(4).mstrCommand = strData(3)
                Case 4
                    gudtCommandData(5).mstrCommand = strData(4)

            End Select

        Next


    End Sub

    '帳票ヘッダー項目定義
    Private Sub sub帳票ヘッダー項目定義変換処理(ByVal strData() As String, ByVal intWk As Integer)

        ' The tag in part 0 is trimmed; the headings keep their spaces, so a padded heading
        ' reaches the CSV title line with its padding.
        gudt帳票ヘッダー項目Data(intWk).mstrHeaderNm0 = strData(0).Trim
        gudt帳票ヘッダー項目Data(intWk).mstrHeaderNm1 = strData(1)
        gudt帳票ヘッダー項目Data(intWk).mstrHeaderNm2 = strData(2)
        gudt帳票ヘッダー項目Data(intWk).mstrHeaderNm3 = strData(3)
        gudt帳票ヘッダー項目Data(intWk).mstrHeaderNm4 = strData(4)
        gudt帳票ヘッダー項目Data(intWk).mstrHeaderNm5 = strData(5)
        gudt帳票ヘッダー項目Data(intWk).mstrHeaderNm6 = strData(6)
        gudt帳票ヘッダー項目Data(intWk).mstrHeaderNm7 = strData(7)
        gudt帳票ヘッダー項目Data(intWk).mstrHeaderNm8 = strData(8)
        gudt帳票ヘッダー項目Data(intWk).mstrHeaderNm9 = strData(9)
        gudt帳票ヘッダー項目Data(intWk).mstrHeaderNm10 = strData(10)
        gudt帳票ヘッダー項目Data(intWk).mstrHeaderNm11 = strData(11)  '20130523
        gudt帳票ヘッダー項目Data(intWk).mstrHeaderNm12 = strData(12)  '20130523

        gudt帳票ヘッダー項目Data(intWk).mstrHeaderNm13 = strData(13)
        gudt帳票ヘッダー項目Data(intWk).mstrHeaderNm14 = strData(14)
        gudt帳票ヘッダー項目Data(intWk).mstrHeaderNm15 = strData(15)
        gudt帳票ヘッダー項目Data(intWk).mstrHeaderNm16 = strData(16)
        gudt帳票ヘッダー項目Data(intWk).mstrHeaderNm17 = strData(17)
        gudt帳票ヘッダー項目Data(intWk).mstrHeaderNm18 = strData(18)
        gudt帳票ヘッダー項目Data(intWk).mstrHeaderNm19 = strData(19)
        gudt帳票ヘッダー項目Data(intWk).mstrHeaderNm20 = strData(20)
        gudt帳票ヘッダー項目Data(intWk).mstrHeaderNm21 = strData(21)
        gudt帳票ヘッダー項目Data(intWk).mstrHeaderNm22 = strData(22)
        gudt帳票ヘッダー項目Data(intWk).mstrHeaderNm23 = strData(23)
        gudt帳票ヘッダー項目Data(intWk).mstrHeaderNm24 = strData(24)
        gudt帳票ヘッダー項目Data(intWk).mstrHeaderNm25 = strData(25)
        gudt帳票ヘッダー項目Data(intWk).mstrHeaderNm26 = strData(26)
        gudt帳票ヘッダー項目Data(intWk).mstrHeaderNm27 = strData(27)
        gudt帳票ヘッダー項目Data(intWk).mstrHeaderNm28 = strData(28)
        gudt帳票ヘッダー項目Data(intWk).mstrHeaderNm29 = strData(29)
        gudt帳票ヘッダー項目Data(intWk).mstrHeaderNm30 = strData(30)

    End Sub

#End Region

    ''' <summary>
    ''' Runs strSQL and loads the rows into gDBTableM. Returns the row count, or -1 after logging
    ''' the statement and the exception when the query throws.
    ''' </summary>
    Private Function fncDATA_Get(ByVal strSQL) As Integer

        Dim OraDR As OracleDataReader = Nothing
        Try
            ' The command keeps the three status-name parameters Fncデータ取得実行 bound just before;
            ' only its text and connection are replaced here.
            With mcmdMate
                .CommandText = strSQL
                .Connection = mcnnMate
            End With
            'クエリー部SQL文実行オブジェクト設定
            OraDR = mcmdMate.ExecuteReader()                      ' SQL文実行
            ' Loading with PreserveChanges adds the rows to gDBTableM, which the caller clears
            ' first, so the returned count is the number of rows this query produced.
            gDBTableM.Load(OraDR, LoadOption.PreserveChanges)
            fncDATA_Get = gDBTableM.Rows.Count

        Catch ex As Exception
            gobjCommDB.psbログ出力ERR("," & gstrPGMID, strSQL, ex)
            mdecRec_Cnt_M = 0
            Return -1
        End Try
        OraDR.Close()

    End Function

    ''' <summary>
    ''' Serves both an empty result and a failed query: message 15 in a box, focus on the store From
    ''' box when enabled or else the date From box, and the progress bar reset. If message 15 cannot
    ''' be read, none of these steps run.
    ''' </summary>
    Private Sub SubNo_Data()
        With gobjCommDB
            If .FncGET_MSG(15, 15) Then
                MsgBox(.mstrMsg_1)
                If gFrmプリント範囲.txt店舗From.Enabled = True Then
                    gFrmプリント範囲.txt店舗From.Focus()
                Else
                    gFrmプリント範囲.txt日付From.Focus()
                End If
                gFrmプリント範囲.CntFP.mcntFPintPbar(1) = 0
                gFrmプリント範囲.CntFP.cntsubFP_Disp(6)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Builds one SQL text from strFilter and the three status boxes, runs it through fncDATA_Get,
    ''' and returns False after SubNo_Data when it yields no rows or fails. The text is a WITH
    ''' clause A of selected REQODR rows, joined to a union G of their sale lines and payment sums.
    ''' </summary>
    Private Function Fncデータ取得実行() As Boolean
        Dim strSQL As String
        Fncデータ取得実行 = True


        'DBTableMにデータ取得用
        gDBTableM.Clear()
        ' EditFilter must run first: every condition below reads strFilter, which it rebuilds on
        ' each call.
        Call EditFilter()   '条件指定

        '区分名はパラメータで渡す
        mcmdMate.Parameters.Clear()
        ' The status names are the texts of chk1_1 to chk1_3, bound as :STATNM1 to :STATNM3; both
        ' halves of A map ORDERSTAT 1, 2 and 3 to them. Clear drops the values of the previous
        ' run.
        mcmdMate.Parameters.AddWithValue("STATNM1", gFrmプリント範囲.chk1_1.Text)
        mcmdMate.Parameters.AddWithValue("STATNM2", gFrmプリント範囲.chk1_2.Text)
        mcmdMate.Parameters.AddWithValue("STATNM3", gFrmプリント範囲.chk1_3.Text)

        'データ取得部
        strSQL = Nothing

        strSQL = strSQL & "WITH A AS " & vbNewLine
        strSQL = strSQL & "(" & vbNewLine
        ' The first half of A takes status 1 and 3 rows. strFilter(7) is set only when chk1_1 or
        ' chk1_3 is checked, so this block is written only then, and its last condition limits
        ' ORDERSTAT to the checked values.
        If strFilter(7) <> Nothing Then
            strSQL = strSQL & " SELECT   NVL(A1.KAISYA,  0 )  AS KAISYA" & vbNewLine
            strSQL = strSQL & "         ,NVL(A1.S_DATE,  0 )  AS S_DATE" & vbNewLine
            strSQL = strSQL & "         ,NVL(A1.TENPO,   0 )  AS TENPO" & vbNewLine
            strSQL = strSQL & "         ,NVL(A1.REGNO,   0 )  AS REGNO" & vbNewLine
            strSQL = strSQL & "         ,NVL(A1.ORDERSTAT, 0) AS ORDERSTAT" & vbNewLine
            strSQL = strSQL & "         ,CASE NVL(A1.ORDERSTAT, 0) WHEN 1 THEN :STATNM1" & vbNewLine
            strSQL = strSQL & "                                    WHEN 2 THEN :STATNM2" & vbNewLine
            strSQL = strSQL & "                                    WHEN 3 THEN :STATNM3" & vbNewLine
            strSQL = strSQL & "                                           ELSE '' " & vbNewLine
            strSQL = strSQL & "          END                  AS STATNM" & vbNewLine
            strSQL = strSQL & "         ,NVL(A1.KYAKU,   0 )  AS KYAKU" & vbNewLine
            strSQL = strSQL & "         ,NVL(A1.NM,     ' ')  AS NM" & vbNewLine
            strSQL = strSQL & "         ,NVL(A1.TEL,    ' ')  AS TEL" & vbNewLine
            strSQL = strSQL & "         ,NVL(A1.DDATE,   0 )  AS DDATE" & vbNewLine
            strSQL = strSQL & "         ,NVL(A1.DENP,    0 )  AS DENP" & vbNewLine
            strSQL = strSQL & "         ,NVL(A1.ORDERNO, 0 )  AS ORDERNO" & vbNewLine
            strSQL = strSQL & "         ,NVL(A1.OTENPO,  0 )  AS OTENPO" & vbNewLine
            strSQL = strSQL & "         ,NVL(A1.OTIME,   0 )  AS OTIME" & vbNewLine
            strSQL = strSQL & "         ,NVL(A1.OTANTO,  0 )  AS OTANTO" & vbNewLine
            strSQL = strSQL & "         ,NVL(A1.RTENPO,  0 )  AS RTENPO" & vbNewLine
            strSQL = strSQL & "         ,NVL(A1.RDATE,   0 )  AS RDATE" & vbNewLine
            strSQL = strSQL & "         ,NVL(A1.RETIME, ' ')  AS RETIME" & vbNewLine
            strSQL = strSQL & "         ,NVL(A1.RTIME,   0 )  AS RTIME" & vbNewLine
            strSQL = strSQL & "         ,NVL(A1.RTANTO,  0 )  AS RTANTO" & vbNewLine
            strSQL = strSQL & "         ,NVL(A1.OTOTAL,  0 )  AS OTOTAL" & vbNewLine
            strSQL = strSQL & "         ,NVL(A1.RECEIVED,0 )  AS RECEIVED" & vbNewLine
            strSQL = strSQL & "         ,NVL(A1.BALANCE, 0 )  AS BALANCE" & vbNewLine
            strSQL = strSQL & "         ,NVL(A1.OPTION1, 0 )  AS OPTION1" & vbNewLine
            strSQL = strSQL & "         ,NVL(A1.OPTION2, 0 )  AS OPTION2" & vbNewLine
            strSQL = strSQL & "         ,NVL(A1.OPTION3, 0 )  AS OPTION3" & vbNewLine
            strSQL = strSQL & "         ,NVL(A1.OPTION4, 0 )  AS OPTION4" & vbNewLine
            strSQL = strSQL & "         ,NVL(A1.MEMO1,  ' ')  AS MEMO1" & vbNewLine
            strSQL = strSQL & "         ,NVL(A1.MEMO2,  ' ')  AS MEMO2" & vbNewLine
            strSQL = strSQL & "         ,NVL(A1.MEMO3,  ' ')  AS MEMO3" & vbNewLine
            strSQL = strSQL & "         ,NVL(A1.MEMO4,  ' ')  AS MEMO4" & vbNewLine
            strSQL = strSQL & "         ,NVL(A1.BARCODE,' ')  AS BARCODE" & vbNewLine
            strSQL = strSQL & " FROM     REQODR A1" & vbNewLine
            ' The company is inlined as a number from the settings; every other condition is a
            ' strFilter fragment appended after its column name.
            strSQL = strSQL & " WHERE    A1.KAISYA = " & gintIni会社 & vbNewLine
            If strFilter(0) <> Nothing Then
                strSQL = strSQL & " AND      A1.OTENPO " & strFilter(0) & vbNewLine
            End If
            If strFilter(1) <> Nothing Then
                strSQL = strSQL & " AND      A1.DDATE " & strFilter(1) & vbNewLine
            End If
            ' In this half the 移動先店舗 and 伝票日付 ranges filter RTENPO and RDATE.
            If strFilter(2) <> Nothing Then
                strSQL = strSQL & " AND      A1.RTENPO " & strFilter(2) & vbNewLine
            End If
            If strFilter(3) <> Nothing Then
                strSQL = strSQL & " AND      A1.RDATE " & strFilter(3) & vbNewLine
            End If
            If strFilter(4) <> Nothing Then
                strSQL = strSQL & " AND      A1.REGNO " & strFilter(4) & vbNewLine
            End If
            If strFilter(5) <> Nothing Then
                strSQL = strSQL & " AND      A1.KYAKU " & strFilter(5) & vbNewLine
            End If
            If strFilter(6) <> Nothing Then
                strSQL = strSQL & " AND      A1.OTANTO " & strFilter(6) & vbNewLine
            End If
            If strFilter(7) <> Nothing Then
                strSQL = strSQL & " AND      A1.ORDERSTAT " & strFilter(7) & vbNewLine
            End If
        End If
        ' The second half takes status 2 rows when chk1_2 is checked and is joined to the first by
        ' UNION ALL only when the first was written. fnc実行条件チェック ensures at least one box, so A
        ' always gets a SELECT.
        If gFrmプリント範囲.chk1_2.Checked = True Then
            If strFilter(7) <> Nothing Then strSQL = strSQL & "UNION ALL " & vbNewLine
            strSQL = strSQL & " SELECT   NVL(A1.KAISYA,  0 )  AS KAISYA" & vbNewLine
            strSQL = strSQL & "         ,NVL(A1.S_DATE,  0 )  AS S_DATE" & vbNewLine
            strSQL = strSQL & "         ,NVL(A1.TENPO,   0 )  AS TENPO" & vbNewLine
            strSQL = strSQL & "         ,NVL(A1.REGNO,   0 )  AS REGNO" & vbNewLine
            strSQL = strSQL & "         ,NVL(A1.ORDERSTAT, 0) AS ORDERSTAT" & vbNewLine
            strSQL = strSQL & "         ,CASE NVL(A1.ORDERSTAT, 0) WHEN 1 THEN :STATNM1" & vbNewLine
            strSQL = strSQL & "                                    WHEN 2 THEN :STATNM2" & vbNewLine
            strSQL = strSQL & "                                    WHEN 3 THEN :STATNM3" & vbNewLine
            strSQL = strSQL & "                                           ELSE '' " & vbNewLine
            strSQL = strSQL & "          END                  AS STATNM" & vbNewLine
            strSQL = strSQL & "         ,NVL(A1.KYAKU,   0 )  AS KYAKU" & vbNewLine
            strSQL = strSQL & "         ,NVL(A1.NM,     ' ')  AS NM" & vbNewLine
            strSQL = strSQL & "         ,NVL(A1.TEL,    ' ')  AS TEL" & vbNewLine
            strSQL = strSQL & "         ,NVL(A1.DDATE,   0 )  AS DDATE" & vbNewLine
            strSQL = strSQL & "         ,NVL(A1.DENP,    0 )  AS DENP" & vbNewLine
            strSQL = strSQL & "         ,NVL(A1.ORDERNO, 0 )  AS ORDERNO" & vbNewLine
            strSQL = strSQL & "         ,NVL(A1.OTENPO,  0 )  AS OTENPO" & vbNewLine
            strSQL = strSQL & "         ,NVL(A1.OTIME,   0 )  AS OTIME" & vbNewLine
            strSQL = strSQL & "         ,NVL(A1.OTANTO,  0 )  AS OTANTO" & vbNewLine
            strSQL = strSQL & "         ,NVL(A1.RTENPO,  0 )  AS RTENPO" & vbNewLine
            strSQL = strSQL & "         ,NVL(A1.RDATE,   0 )  AS RDATE" & vbNewLine
            strSQL = strSQL & "         ,NVL(A1.RETIME, ' ')  AS RETIME" & vbNewLine
            strSQL = strSQL & "         ,NVL(A1.RTIME,   0 )  AS RTIME" & vbNewLine
            strSQL = strSQL & "         ,NVL(A1.RTANTO,  0 )  AS RTANTO" & vbNewLine
            strSQL = strSQL & "         ,NVL(A1.OTOTAL,  0 )  AS OTOTAL" & vbNewLine
            strSQL = strSQL & "         ,NVL(A1.RECEIVED,0 )  AS RECEIVED" & vbNewLine
            strSQL = strSQL & "         ,NVL(A1.BALANCE, 0 )  AS BALANCE" & vbNewLine
            strSQL = strSQL & "         ,NVL(A1.OPTION1, 0 )  AS OPTION1" & vbNewLine
            strSQL = strSQL & "         ,NVL(A1.OPTION2, 0 )  AS OPTION2" & vbNewLine
            strSQL = strSQL & "         ,NVL(A1.OPTION3, 0 )  AS OPTION3" & vbNewLine
            strSQL = strSQL & "         ,NVL(A1.OPTION4, 0 )  AS OPTION4" & vbNewLine
            strSQL = strSQL & "         ,NVL(A1.MEMO1,  ' ')  AS MEMO1" & vbNewLine
            strSQL = strSQL & "         ,NVL(A1.MEMO2,  ' ')  AS MEMO2" & vbNewLine
            strSQL = strSQL & "         ,NVL(A1.MEMO3,  ' ')  AS MEMO3" & vbNewLine
            strSQL = strSQL & "         ,NVL(A1.MEMO4,  ' ')  AS MEMO4" & vbNewLine
            strSQL = strSQL & "         ,NVL(A1.BARCODE,' ')  AS BARCODE" & vbNewLine
            strSQL = strSQL & " FROM     REQODR A1" & vbNewLine
            strSQL = strSQL & " WHERE    A1.KAISYA = " & gintIni会社 & vbNewLine
            If strFilter(0) <> Nothing Then
                strSQL = strSQL & " AND      A1.OTENPO " & strFilter(0) & vbNewLine
            End If
            If strFilter(1) <> Nothing Then
                strSQL = strSQL & " AND      A1.DDATE " & strFilter(1) & vbNewLine
            End If
            ' In this half the same two ranges filter TENPO and S_DATE instead of RTENPO and
            ' RDATE.
            If strFilter(2) <> Nothing Then
                strSQL = strSQL & " AND      A1.TENPO " & strFilter(2) & vbNewLine
            End If
            If strFilter(3) <> Nothing Then
                strSQL = strSQL & " AND      A1.S_DATE " & strFilter(3) & vbNewLine
            End If
            If strFilter(4) <> Nothing Then
                strSQL = strSQL & " AND      A1.REGNO " & strFilter(4) & vbNewLine
            End If
            If strFilter(5) <> Nothing Then
                strSQL = strSQL & " AND      A1.KYAKU " & strFilter(5) & vbNewLine
            End If
            If strFilter(6) <> Nothing Then
                strSQL = strSQL & " AND      A1.OTANTO " & strFilter(6) & vbNewLine
            End If
            ' This half keeps only status 2, whatever strFilter(7) holds.
            strSQL = strSQL & " AND      A1.ORDERSTAT = 2" & vbNewLine
        End If
        strSQL = strSQL & ")" & vbNewLine

        ' The outer SELECT renames STATNM to STAT_NM and the order's NM to KYAKU_NM, freeing NM
        ' for the line's product name; these aliases are the names fncCSV_Write_Item reads.
        strSQL = strSQL & " SELECT   NVL(A.KAISYA,   0 )  AS KAISYA" & vbNewLine
        strSQL = strSQL & "         ,NVL(A.S_DATE,   0 )  AS S_DATE" & vbNewLine
        strSQL = strSQL & "         ,NVL(A.TENPO,    0 )  AS TENPO" & vbNewLine
        strSQL = strSQL & "         ,NVL(A.REGNO,    0 )  AS REGNO" & vbNewLine
        strSQL = strSQL & "         ,NVL(A.ORDERSTAT,0 )  AS ORDERSTAT" & vbNewLine
        ' For a status other than 1 to 3 the inner CASE yields '', which Oracle stores as NULL, so
        ' NVL turns STAT_NM into a single space.
        strSQL = strSQL & "         ,NVL(A.STATNM,  ' ')  AS STAT_NM" & vbNewLine
        strSQL = strSQL & "         ,NVL(A.KYAKU,    0 )  AS KYAKU" & vbNewLine
        strSQL = strSQL & "         ,NVL(A.NM,      ' ')  AS KYAKU_NM" & vbNewLine
        strSQL = strSQL & "         ,NVL(A.TEL,     ' ')  AS TEL" & vbNewLine
        strSQL = strSQL & "         ,NVL(A.DDATE,    0 )  AS DDATE" & vbNewLine
        strSQL = strSQL & "         ,NVL(A.DENP,     0 )  AS DENP" & vbNewLine
        strSQL = strSQL & "         ,NVL(A.ORDERNO,  0 )  AS ORDERNO" & vbNewLine
        strSQL = strSQL & "         ,NVL(A.OTENPO,   0 )  AS OTENPO" & vbNewLine
        ' OTENPO_NM comes from TENPO B, joined on A.TENPO, and RTENPO_NM from TENPO C, joined on
        ' A.RTENPO. REGMF D is joined, but none of its columns are selected.
        strSQL = strSQL & "         ,NVL(B.NM,      ' ')  AS OTENPO_NM" & vbNewLine
        strSQL = strSQL & "         ,NVL(A.OTIME,    0 )  AS OTIME" & vbNewLine
        strSQL = strSQL & "         ,NVL(A.OTANTO,   0 )  AS OTANTO" & vbNewLine
        strSQL = strSQL & "         ,NVL(E.NM,      ' ')  AS OTANTO_NM" & vbNewLine
        strSQL = strSQL & "         ,NVL(A.RTENPO,   0 )  AS RTENPO" & vbNewLine
        strSQL = strSQL & "         ,NVL(C.NM,      ' ')  AS RTENPO_NM" & vbNewLine
        strSQL = strSQL & "         ,NVL(A.RDATE,    0 )  AS RDATE" & vbNewLine
        strSQL = strSQL & "         ,NVL(A.RETIME,  ' ')  AS RETIME" & vbNewLine
        strSQL = strSQL & "         ,NVL(A.RTIME,    0 )  AS RTIME" & vbNewLine
        strSQL = strSQL & "         ,NVL(A.RTANTO,   0 )  AS RTANTO" & vbNewLine
        strSQL = strSQL & "         ,NVL(F.NM,      ' ')  AS RTANTO_NM" & vbNewLine
        strSQL = strSQL & "         ,NVL(A.OTOTAL,   0 )  AS OTOTAL" & vbNewLine
        ' RECEIVED is G.TEN01 and BALANCE is the order total minus G.BALANCE: OTOTAL 10000 with
        ' payment rows summing to 3000 gives a BALANCE of 7000.
        strSQL = strSQL & "         ,NVL(G.TEN01,    0 )  AS RECEIVED" & vbNewLine
        strSQL = strSQL & "         ,NVL(A.OTOTAL,  0 ) - NVL(G.BALANCE, 0 )  AS BALANCE" & vbNewLine
        strSQL = strSQL & "         ,NVL(A.MEMO1,   ' ')  AS MEMO1" & vbNewLine
        strSQL = strSQL & "         ,NVL(A.MEMO2,   ' ')  AS MEMO2" & vbNewLine
        strSQL = strSQL & "         ,NVL(A.MEMO3,   ' ')  AS MEMO3" & vbNewLine
        strSQL = strSQL & "         ,NVL(A.MEMO4,   ' ')  AS MEMO4" & vbNewLine
        strSQL = strSQL & "         ,NVL(A.BARCODE, ' ')  AS BARCODE" & vbNewLine
        ' インボイス対応 ーーー修正 ーーーーーー　開始
        strSQL = strSQL & "         ,NVL(G.GYO,      0 )  AS GYO" & vbNewLine
        strSQL = strSQL & "         ,NVL(G.JAN,      0 )  AS JAN " & vbNewLine
        strSQL = strSQL & "         ,NVL(G.SIIRE,    0 )  AS SIIRE" & vbNewLine
        strSQL = strSQL & "         ,NVL(G.BUMON,    0 )  AS BUMON" & vbNewLine
        strSQL = strSQL & "         ,NVL(G.NM,      ' ')  AS NM" & vbNewLine
        ' The EOSCD column appears here only when gintEOSCD = 1, matching the EOSCD join and
        ' column added inside each half of G.
        If gintEOSCD = 1 Then
            strSQL = strSQL & "         ,NVL(G.EOSCD,    0 )  AS EOSCD" & vbNewLine
        End If
        strSQL = strSQL & "         ,NVL(G.KOSU,     0 )  AS KOSU" & vbNewLine
        strSQL = strSQL & "         ,NVL(G.DKIN,     0 )  AS DKIN" & vbNewLine
        strSQL = strSQL & "         ,NVL(G.DKINS,    0 )  AS DKINS" & vbNewLine
        strSQL = strSQL & "         ,NVL(G.UKIN,     0 )  AS UKIN" & vbNewLine
        strSQL = strSQL & "         ,NVL(G.UKINS,    0 )  AS UKINS" & vbNewLine
        strSQL = strSQL & "         ,NVL(G.NEBKS,    0 )  AS NEBKS" & vbNewLine
        strSQL = strSQL & "         ,NVL(G.URKEI,    0 )  AS URKEI" & vbNewLine
        strSQL = strSQL & "         ,NVL(G.URKEIS,   0 )  AS URKEIS" & vbNewLine
        strSQL = strSQL & "         ,NVL(G.DKEIS,    0 )  AS DKEIS" & vbNewLine
        strSQL = strSQL & " FROM A" & vbNewLine
        strSQL = strSQL & " LEFT OUTER JOIN TENPO B" & vbNewLine
        strSQL = strSQL & " ON      (A.KAISYA = B.KAISYA" & vbNewLine
        strSQL = strSQL & " AND      A.TENPO  = B.CD)" & vbNewLine
        strSQL = strSQL & " LEFT OUTER JOIN TENPO C" & vbNewLine
        strSQL = strSQL & " ON      (A.KAISYA = C.KAISYA" & vbNewLine
        strSQL = strSQL & " AND      A.RTENPO  = C.CD)" & vbNewLine
        strSQL = strSQL & " LEFT OUTER JOIN REGMF D" & vbNewLine
        strSQL = strSQL & " ON      (A.KAISYA = D.KAISYA" & vbNewLine
        strSQL = strSQL & " AND      A.TENPO  = D.TENPO" & vbNewLine
        strSQL = strSQL & " AND      A.REGNO  = D.CD)" & vbNewLine
        strSQL = strSQL & " LEFT OUTER JOIN TANTO E" & vbNewLine
        strSQL = strSQL & " ON      (A.KAISYA = E.KAISYA" & vbNewLine
        strSQL = strSQL & " AND      A.OTANTO = E.CD)" & vbNewLine
        strSQL = strSQL & " LEFT OUTER JOIN TANTO F" & vbNewLine
        strSQL = strSQL & " ON      (A.KAISYA = F.KAISYA" & vbNewLine
        strSQL = strSQL & " AND      A.RTANTO = F.CD)" & vbNewLine
        ' G is joined with INNER JOIN, so an order in A with no matching sale line does not appear
        ' in the result.
        strSQL = strSQL & " INNER    JOIN" & vbNewLine
        strSQL = strSQL & "(" & vbNewLine
        ' The TRTZM half covers status 1 and 3 and joins its lines to A on A.OTENPO.
        If gFrmプリント範囲.chk1_1.Checked = True Or gFrmプリント範囲.chk1_3.Checked = True Then
            strSQL = strSQL & " SELECT   NVL(G1.KAISYA,  0 )  AS KAISYA" & vbNewLine
            strSQL = strSQL & "         ,NVL(G1.S_DATE,  0 )  AS S_DATE" & vbNewLine
            strSQL = strSQL & "         ,NVL(G1.TENPO,   0 )  AS TENPO" & vbNewLine
            strSQL = strSQL & "         ,NVL(G1.REGNO,   0 )  AS REGNO" & vbNewLine
            strSQL = strSQL & "         ,NVL(G1.DENP,    0 )  AS DENP" & vbNewLine
            strSQL = strSQL & "         ,NVL(G1.GYO,     0 )  AS GYO" & vbNewLine
            strSQL = strSQL & "         ,NVL(G1.JAN,     0 )  AS JAN" & vbNewLine
            strSQL = strSQL & "         ,NVL(G1.SIIRE,   0 )  AS SIIRE" & vbNewLine
            strSQL = strSQL & "         ,NVL(G1.BUMON,   0 )  AS BUMON" & vbNewLine
            ' Line name: the SYOHN name when JAN is above 0, otherwise the BUMON name, with '未登録'
            ' when the lookup finds no row.
            strSQL = strSQL & "         ,CASE WHEN NVL(G1.JAN,     0 ) > 0 THEN NVL(G2.NM, '未登録')" & vbNewLine
            strSQL = strSQL & "                                            ELSE NVL(G3.NM, '未登録')" & vbNewLine
            strSQL = strSQL & "          END                  AS NM" & vbNewLine
            If gintEOSCD = 1 Then
                strSQL = strSQL & "         ,NVL(G5.EOSCD,   0 )  AS EOSCD" & vbNewLine
            End If
            strSQL = strSQL & "         ,NVL(G1.KOSU,    0 )  AS KOSU" & vbNewLine
            strSQL = strSQL & "         ,NVL(G1.DKIN,    0 )  AS DKIN" & vbNewLine
            strSQL = strSQL & "         ,NVL(G1.DKINS,   0 )  AS DKINS" & vbNewLine
            strSQL = strSQL & "         ,NVL(G1.UKIN,    0 )  AS UKIN" & vbNewLine
            strSQL = strSQL & "         ,NVL(G1.UKINS,   0 )  AS UKINS" & vbNewLine
            strSQL = strSQL & "         ,NVL(G1.NEBKS,   0 )  AS NEBKS" & vbNewLine
            strSQL = strSQL & "         ,NVL(G1.URKEI,   0 )  AS URKEI" & vbNewLine
            strSQL = strSQL & "         ,NVL(G1.URKEIS,  0 )  AS URKEIS" & vbNewLine
            strSQL = strSQL & "         ,NVL(G1.DKEIS,   0 )  AS DKEIS" & vbNewLine
            strSQL = strSQL & "         ,NVL(G4.BALANCE, 0 )  AS BALANCE" & vbNewLine
            strSQL = strSQL & "         ,NVL(G4.TEN01,   0 )  AS TEN01" & vbNewLine
            strSQL = strSQL & " FROM     TRTZM G1" & vbNewLine
            strSQL = strSQL & " INNER JOIN A" & vbNewLine
            strSQL = strSQL & " ON      (G1.KAISYA = A.KAISYA" & vbNewLine
            strSQL = strSQL & " AND      G1.TENPO  = A.OTENPO" & vbNewLine
            strSQL = strSQL & " AND      G1.REGNO  = A.REGNO" & vbNewLine
            strSQL = strSQL & " AND      G1.S_DATE = A.S_DATE" & vbNewLine
            strSQL = strSQL & " AND      G1.DENP   = A.DENP" & vbNewLine
            ' Only status 1 and 3 orders in A feed these lines, even when A also holds status 2
            ' rows.
            strSQL = strSQL & " AND      A.ORDERSTAT IN (1, 3))" & vbNewLine
            strSQL = strSQL & " LEFT OUTER JOIN SYOHN G2" & vbNewLine
            strSQL = strSQL & " ON      (G1.KAISYA = G2.KAISYA" & vbNewLine
            strSQL = strSQL & " AND      G1.TENPO  = G2.TENPO" & vbNewLine
            strSQL = strSQL & " AND      G1.JAN    = G2.CD)" & vbNewLine
            strSQL = strSQL & " LEFT OUTER JOIN BUMON G3" & vbNewLine
            strSQL = strSQL & " ON      (G1.KAISYA = G3.KAISYA" & vbNewLine
            strSQL = strSQL & " AND      G1.BUMON  = G3.CD)" & vbNewLine
            ' G4 sums TRTZT DATA1 per slip for KUBN 1 or 2 and DKUBN 70. It is a LEFT JOIN, so a
            ' line whose slip has no such rows still appears, with BALANCE and TEN01 of 0.
            strSQL = strSQL & " LEFT OUTER JOIN" & vbNewLine
            strSQL = strSQL & "(" & vbNewLine
            strSQL = strSQL & " SELECT   G5.KAISYA" & vbNewLine
            strSQL = strSQL & "         ,G5.S_DATE" & vbNewLine
            strSQL = strSQL & "         ,G5.TENPO" & vbNewLine
            strSQL = strSQL & "         ,G5.REGNO" & vbNewLine
            strSQL = strSQL & "         ,G5.DENP" & vbNewLine
            strSQL = strSQL & "         ,SUM(G5.DATA1) AS BALANCE" & vbNewLine
            strSQL = strSQL & "         ,SUM(CASE WHEN NVL(G5.DKUBN, 0) >= 1 THEN NVL(G5.DATA1, 0)" & vbNewLine
            strSQL = strSQL & "                                             ELSE 0" & vbNewLine
            strSQL = strSQL & "              END) AS TEN01" & vbNewLine
            strSQL = strSQL & " FROM     TRTZT G5" & vbNewLine
            strSQL = strSQL & " INNER JOIN A" & vbNewLine
            strSQL = strSQL & " ON      (G5.KAISYA = A.KAISYA" & vbNewLine
            strSQL = strSQL & " AND      G5.TENPO  = A.OTENPO" & vbNewLine
            strSQL = strSQL & " AND      G5.S_DATE = A.S_DATE" & vbNewLine
            strSQL = strSQL & " AND      G5.REGNO  = A.REGNO" & vbNewLine
            strSQL = strSQL & " AND      G5.DENP   = A.DENP" & vbNewLine
            strSQL = strSQL & " AND      A.ORDERSTAT IN (1, 3))" & vbNewLine
            strSQL = strSQL & " WHERE    G5.KUBN     IN (1, 2)" & vbNewLine
            strSQL = strSQL & " AND      G5.DKUBN = 70" & vbNewLine
            strSQL = strSQL & " GROUP BY G5.KAISYA, G5.S_DATE, G5.TENPO, G5.REGNO, G5.DENP" & vbNewLine
            strSQL = strSQL & ") G4" & vbNewLine
            strSQL = strSQL & " ON      (G4.KAISYA = G1.KAISYA" & vbNewLine
            strSQL = strSQL & " AND      G4.TENPO  = G1.TENPO" & vbNewLine
            strSQL = strSQL & " AND      G4.S_DATE = G1.S_DATE" & vbNewLine
            strSQL = strSQL & " AND      G4.REGNO  = G1.REGNO" & vbNewLine
            strSQL = strSQL & " AND      G4.DENP   = G1.DENP)" & vbNewLine
            If gintEOSCD = 1 Then
                strSQL = strSQL & " LEFT OUTER JOIN EOSCD G5" & vbNewLine
                strSQL = strSQL & " ON      (G5.KAISYA = G1.KAISYA" & vbNewLine
                strSQL = strSQL & " AND      G5.TENPO  = G1.TENPO" & vbNewLine
                strSQL = strSQL & " AND      G5.SIIRE  = G1.SIIRE" & vbNewLine
                strSQL = strSQL & " AND      G5.JAN    = G1.JAN)" & vbNewLine
            End If
            ' Only lines with MKUBN 0 or 1 and PACKFLAG 0 or 3 are kept; the URTZM half applies
            ' the same two conditions.
            strSQL = strSQL & " WHERE    G1.MKUBN    IN (0, 1)" & vbNewLine
            strSQL = strSQL & " AND      G1.PACKFLAG IN (0, 3)" & vbNewLine

            ' UNION ALL is written only when the URTZM half follows, so the inner SELECT of G is
            ' never left with a dangling union.
            If (gFrmプリント範囲.chk1_1.Checked = True Or gFrmプリント範囲.chk1_3.Checked = True) And gFrmプリント範囲.chk1_2.Checked = True Then
                strSQL = strSQL & " UNION ALL" & vbNewLine
            End If
        End If

        ' The URTZM half covers status 2 and joins its lines to A on A.TENPO, not A.OTENPO.
        If gFrmプリント範囲.chk1_2.Checked = True Then
            strSQL = strSQL & " SELECT   NVL(I1.KAISYA,  0 )  AS KAISYA" & vbNewLine
            strSQL = strSQL & "         ,NVL(I1.S_DATE,  0 )  AS S_DATE" & vbNewLine
            strSQL = strSQL & "         ,NVL(I1.TENPO,   0 )  AS TENPO" & vbNewLine
            strSQL = strSQL & "         ,NVL(I1.REGNO,   0 )  AS REGNO" & vbNewLine
            strSQL = strSQL & "         ,NVL(I1.DENP,    0 )  AS DENP" & vbNewLine
            strSQL = strSQL & "         ,NVL(I1.GYO,     0 )  AS GYO" & vbNewLine
            strSQL = strSQL & "         ,NVL(I1.JAN,     0 )  AS JAN" & vbNewLine
            strSQL = strSQL & "         ,NVL(I1.SIIRE,   0 )  AS SIIRE" & vbNewLine
            strSQL = strSQL & "         ,NVL(I1.BUMON,   0 )  AS BUMON" & vbNewLine
            strSQL = strSQL & "         ,CASE WHEN NVL(I1.JAN,     0 ) > 0 THEN NVL(I2.NM, '未登録')" & vbNewLine
            strSQL = strSQL & "                                            ELSE NVL(I3.NM, '未登録')" & vbNewLine
            strSQL = strSQL & "          END                  AS NM" & vbNewLine
            If gintEOSCD = 1 Then
                strSQL = strSQL & "         ,NVL(I5.EOSCD,   0 )  AS EOSCD" & vbNewLine
            End If
            strSQL = strSQL & "         ,NVL(I1.KOSU,    0 )  AS KOSU" & vbNewLine
            strSQL = strSQL & "         ,NVL(I1.DKIN,    0 )  AS DKIN" & vbNewLine
            strSQL = strSQL & "         ,NVL(I1.DKINS,   0 )  AS DKINS" & vbNewLine
            strSQL = strSQL & "         ,NVL(I1.UKIN,    0 )  AS UKIN" & vbNewLine
            strSQL = strSQL & "         ,NVL(I1.UKINS,   0 )  AS UKINS" & vbNewLine
            strSQL = strSQL & "         ,NVL(I1.NEBKS,   0 )  AS NEBKS" & vbNewLine
            strSQL = strSQL & "         ,NVL(I1.URKEI,   0 )  AS URKEI" & vbNewLine
            strSQL = strSQL & "         ,NVL(I1.URKEIS,  0 )  AS URKEIS" & vbNewLine
            strSQL = strSQL & "         ,NVL(I1.DKEIS,   0 )  AS DKEIS" & vbNewLine
            strSQL = strSQL & "         ,NVL(I4.BALANCE, 0 )  AS BALANCE" & vbNewLine
            strSQL = strSQL & "         ,NVL(I4.TEN01,   0 )  AS TEN01" & vbNewLine
            strSQL = strSQL & " FROM     URTZM I1" & vbNewLine
            strSQL = strSQL & " INNER JOIN A" & vbNewLine
            strSQL = strSQL & " ON      (I1.KAISYA = A.KAISYA" & vbNewLine
            strSQL = strSQL & " AND      I1.TENPO  = A.TENPO" & vbNewLine
            strSQL = strSQL & " AND      I1.S_DATE = A.S_DATE" & vbNewLine
            strSQL = strSQL & " AND      I1.DENP   = A.DENP" & vbNewLine
            strSQL = strSQL & " AND      A.ORDERSTAT = 2)" & vbNewLine
            strSQL = strSQL & " LEFT OUTER JOIN SYOHN I2" & vbNewLine
            strSQL = strSQL & " ON      (I1.KAISYA = I2.KAISYA" & vbNewLine
            strSQL = strSQL & " AND      I1.TENPO  = I2.TENPO" & vbNewLine
            strSQL = strSQL & " AND      I1.JAN    = I2.CD)" & vbNewLine
            strSQL = strSQL & " LEFT OUTER JOIN BUMON I3" & vbNewLine
            strSQL = strSQL & " ON      (I1.KAISYA = I3.KAISYA" & vbNewLine
            strSQL = strSQL & " AND      I1.BUMON  = I3.CD)" & vbNewLine
            ' I4 sums URTZT DATA1 per slip for KUBN 1 or 2 and DKUBN 1 to 10, and TEN01 counts
            ' only DKUBN 1. As an INNER JOIN it drops status 2 lines whose slip has no such rows,
            ' unlike G4 in the other half.
            strSQL = strSQL & " INNER JOIN" & vbNewLine
            strSQL = strSQL & "(" & vbNewLine
            strSQL = strSQL & " SELECT   I5.KAISYA" & vbNewLine
            strSQL = strSQL & "         ,I5.S_DATE" & vbNewLine
            strSQL = strSQL & "         ,I5.TENPO" & vbNewLine
            strSQL = strSQL & "         ,I5.REGNO" & vbNewLine
            strSQL = strSQL & "         ,I5.DENP" & vbNewLine
            strSQL = strSQL & "         ,SUM(I5.DATA1) AS BALANCE" & vbNewLine
            strSQL = strSQL & "         ,SUM(CASE WHEN NVL(I5.DKUBN, 0) = 1 THEN NVL(I5.DATA1, 0)  " & vbNewLine
            strSQL = strSQL & "                                             ELSE 0" & vbNewLine
            strSQL = strSQL & "              END) AS TEN01" & vbNewLine
            strSQL = strSQL & " FROM     URTZT I5" & vbNewLine
            strSQL = strSQL & " INNER JOIN A" & vbNewLine
            strSQL = strSQL & " ON      (I5.KAISYA = A.KAISYA" & vbNewLine
            strSQL = strSQL & " AND      I5.TENPO  = A.TENPO" & vbNewLine
            strSQL = strSQL & " AND      I5.S_DATE = A.S_DATE" & vbNewLine
            strSQL = strSQL & " AND      I5.DENP   = A.DENP" & vbNewLine
            strSQL = strSQL & " AND      A.ORDERSTAT = 2)" & vbNewLine
            strSQL = strSQL & " WHERE    I5.KUBN    IN (1, 2)" & vbNewLine

            strSQL = strSQL & " AND      I5.DKUBN BETWEEN 1 AND 10" & vbNewLine

            strSQL = strSQL & " GROUP BY I5.KAISYA, I5.S_DATE, I5.TENPO, I5.REGNO, I5.DENP" & vbNewLine
            strSQL = strSQL & ") I4" & vbNewLine
            strSQL = strSQL & " ON      (I4.KAISYA = I1.KAISYA" & vbNewLine
            strSQL = strSQL & " AND      I4.TENPO  = I1.TENPO" & vbNewLine
            strSQL = strSQL & " AND      I4.S_DATE = I1.S_DATE" & vbNewLine
            strSQL = strSQL & " AND      I4.DENP   = I1.DENP" & vbNewLine
            strSQL = strSQL & " AND      A.ORDERSTAT = 2)" & vbNewLine
            If gintEOSCD = 1 Then
                strSQL = strSQL & " LEFT OUTER JOIN EOSCD I5" & vbNewLine
                strSQL = strSQL & " ON      (I5.KAISYA = I1.KAISYA" & vbNewLine
                strSQL = strSQL & " AND      I5.TENPO  = I1.TENPO" & vbNewLine
                strSQL = strSQL & " AND      I5.SIIRE  = I1.SIIRE" & vbNewLine
                strSQL = strSQL & " AND      I5.JAN    = I1.JAN)" & vbNewLine
            End If
            strSQL = strSQL & " WHERE    I1.MKUBN    IN (0, 1)" & vbNewLine
            strSQL = strSQL & " AND      I1.PACKFLAG IN (0, 3)" & vbNewLine
        End If

        ' Lines are matched back to the orders in A on company, date, store and slip number. The
        ' store is A.OTENPO for status 1 and 3 and A.TENPO for status 2, as in the halves of G.
        strSQL = strSQL & ") G" & vbNewLine
        strSQL = strSQL & " ON      (A.KAISYA = G.KAISYA" & vbNewLine
        strSQL = strSQL & " AND      A.S_DATE = G.S_DATE" & vbNewLine
        strSQL = strSQL & " AND      G.TENPO  = CASE WHEN A.ORDERSTAT = 2 THEN A.TENPO ELSE A.OTENPO END" & vbNewLine
        strSQL = strSQL & " AND      A.DENP   = G.DENP)" & vbNewLine
        ' Rows come ordered by order store, register, status, slip and line number, which is the
        ' order in which the CSV lines are written.
        strSQL = strSQL & " ORDER BY A.OTENPO, A.REGNO, A.ORDERSTAT, A.DENP, G.GYO" & vbNewLine
        ' インボイス対応 ーーー修正 ーーーーーー　終了

        If fncDATA_Get(strSQL) <= 0 Then
            ' Zero rows and a failed query (-1) both end here with SubNo_Data and a False result.
            SubNo_Data()
            Fncデータ取得実行 = False
            Exit Function
        End If

    End Function

    ''' <summary>
    ''' Fills strFilter(0) to (7) with fragments that follow a column name. Slots 0 to 6 hold the
    ''' order store, date, 移動先店舗, 伝票日付, register, customer and operator; slot 7 holds the status 1
    ''' and 3 choice. A slot left Nothing adds no condition.
    ''' </summary>
    Private Sub EditFilter()
        Dim lngFrom, lngTo As Long
        Dim arystrWClass() As String
        Dim index As Integer

        ' ReDim gives eight empty slots on each call, so no filter survives from the previous run.
        ReDim strFilter(7)
        '   店舗
        If gudt項目Data(C_店舗).mintFlag = 1 Then
            ' With 処理店舗 99999 the typed range is used, except the full range 0 to 99999 or more,
            ' which sets no filter. With any other 処理店舗 only that store is selected, and a 処理店舗 of
            ' 0 sets no filter.
            If gintIni処理店舗 = 99999 Then        '処理店舗=99999の時は本支店合計可
                If CLng(gFrmプリント範囲.txt店舗From.Text) = 0 And CLng(gFrmプリント範囲.txt店舗To.Text) >= 99999 Then
                Else
                    lngFrom = CLng(gFrmプリント範囲.txt店舗From.Text)
                    lngTo = CLng(gFrmプリント範囲.txt店舗To.Text)
                End If
            Else
                lngFrom = gintIni処理店舗
                lngTo = gintIni処理店舗
            End If
        End If
        ' lngFrom and lngTo start at 0, so no store filter is set when the store item's
        ' Flag is not 1.
        If 0 < lngFrom And 0 < lngTo Then
            ' A bound of 0 sets no filter at all, so From 0 with To 500 selects every store; 5 to
            ' 5 gives " = 5" and 5 to 8 gives " BETWEEN 5 AND 8".
            If lngFrom = lngTo Then
                strFilter(0) = " = " & lngFrom
            Else
                strFilter(0) = " BETWEEN " & lngFrom & " AND " & lngTo
            End If
        End If
        '日付
        lngFrom = 0
        lngTo = 0
        ' The From date is read even when the item is off. Slashes are removed, so yyyy/MM/dd
        ' becomes the number yyyyMMdd; the box must hold digits, since CLng raises
        ' InvalidCastException on empty or other text.
        lngFrom = CLng(Replace(gFrmプリント範囲.txt日付From.Text, "/", ""))
        If gudt項目Data(C_日付).mintToTxtFlag = 1 Then
            lngTo = CLng(Replace(gFrmプリント範囲.txt日付To.Text, "/", ""))
        End If

        ' Both Flag 1 and a non-zero To are needed, so an item with ToTxtFlag 0 leaves the date
        ' unfiltered.
        If gudt項目Data(C_日付).mintFlag = 1 Then
            If 0 < lngFrom And 0 < lngTo Then
                If lngFrom = lngTo Then
                    strFilter(1) = " = " & lngFrom
                Else
                    strFilter(1) = " BETWEEN " & lngFrom & " AND " & lngTo
                End If
            End If
        End If
        '   移動先店舗
        lngFrom = 0
        lngTo = 0
        ' The settings for 移動先店舗 are those of Xml店舗１. The same 処理店舗 rule as for the order store
        ' applies.
        If gudt項目Data(C_店舗１).mintFlag = 1 Then

            If gintIni処理店舗 = 99999 Then        '処理店舗=99999の時は本支店合計可
                If CLng(gFrmプリント範囲.txt店舗１From.Text) = 0 And CLng(gFrmプリント範囲.txt店舗１To.Text) >= 99999 Then
                Else
                    lngFrom = CLng(gFrmプリント範囲.txt店舗１From.Text)
                    lngTo = CLng(gFrmプリント範囲.txt店舗１To.Text)
                End If
            Else
                lngFrom = gintIni処理店舗
                lngTo = gintIni処理店舗
            End If
        End If

        If 0 < lngFrom And 0 < lngTo Then
            If lngFrom = lngTo Then
                strFilter(2) = " = " & lngFrom
            Else
                strFilter(2) = " BETWEEN " & lngFrom & " AND " & lngTo
            End If
        End If
        '   伝票日付
        lngFrom = 0
        lngTo = 0

        ' Same rule as the date above, for the 伝票日付 range in slot 3.
        lngFrom = CLng(Replace(gFrmプリント範囲.txt年月日From.Text, "/", ""))
        If gudt項目Data(C_年月日).mintToTxtFlag = 1 Then
            lngTo = CLng(Replace(gFrmプリント範囲.txt年月日To.Text, "/", ""))
        End If

        If gudt項目Data(C_年月日).mintFlag = 1 Then
            If 0 < lngFrom And 0 < lngTo Then
                If lngFrom = lngTo Then
                    strFilter(3) = " = " & lngFrom
                Else
                    strFilter(3) = " BETWEEN " & lngFrom & " AND " & lngTo
                End If
            End If
        End If
        '   レジ番号
        lngFrom = 0
        lngTo = 0

        If gudt項目Data(C_レジ).mintFlag = 1 Then
            ' For the register the full range is 0 to 9999 or more, which sets no filter.
            If CLng(gFrmプリント範囲.txtレジFrom.Text) = 0 And CLng(gFrmプリント範囲.txtレジTo.Text) >= 9999 Then
            Else
                lngFrom = CLng(gFrmプリント範囲.txtレジFrom.Text)
                lngTo = CLng(gFrmプリント範囲.txtレジTo.Text)
            End If
        End If

        If 0 < lngFrom And 0 < lngTo Then
            If lngFrom = lngTo Then
                strFilter(4) = " = " & lngFrom
            Else
                strFilter(4) = " BETWEEN " & lngFrom & " AND " & lngTo
            End If
        End If
        '   得意先
        lngFrom = 0
        lngTo = 0

        If gudt項目Data(C_得意先).mintFlag = 1 Then
            ' For the customer, and below for the operator, the full range is 0 to 99999999999999
            ' or more.
            If CLng(gFrmプリント範囲.txt得意先From.Text) = 0 And CLng(gFrmプリント範囲.txt得意先To.Text) >= 99999999999999 Then
            Else
                lngFrom = CLng(gFrmプリント範囲.txt得意先From.Text)
                lngTo = CLng(gFrmプリント範囲.txt得意先To.Text)
            End If
        End If

        If 0 < lngFrom And 0 < lngTo Then
            If lngFrom = lngTo Then
                strFilter(5) = " = " & lngFrom
            Else
                strFilter(5) = " BETWEEN " & lngFrom & " AND " & lngTo
            End If
        End If
        '   担当者
        lngFrom = 0
        lngTo = 0

        If gudt項目Data(C_担当者).mintFlag = 1 Then
            If CLng(gFrmプリント範囲.txt担当者From.Text) = 0 And CLng(gFrmプリント範囲.txt担当者To.Text) >= 99999999999999 Then
            Else
                lngFrom = CLng(gFrmプリント範囲.txt担当者From.Text)
                lngTo = CLng(gFrmプリント範囲.txt担当者To.Text)
            End If
        End If

        If 0 < lngFrom And 0 < lngTo Then
            If lngFrom = lngTo Then
                strFilter(6) = " = " & lngFrom
            Else
                strFilter(6) = " BETWEEN " & lngFrom & " AND " & lngTo
            End If
        End If
        ' Only statuses 1 and 3 are collected here; status 2 has its own half in Fncデータ取得実行. One
        ' checked box gives " = 1" or " = 3", and both give " IN (1,3)".
        Dim arystrWKaryStat(2) As String
        index = 0
        If gFrmプリント範囲.chk1_1.Checked = True Then
            arystrWKaryStat(index) = 1
            index = index + 1
        End If
        If gFrmプリント範囲.chk1_3.Checked = True Then
            arystrWKaryStat(index) = 3
            index = index + 1
        End If
        If 0 < index Then
            If index = 1 Then
                strFilter(7) = " = " & arystrWKaryStat(0)
            Else
                ReDim arystrWClass(index - 1)
                ' Array.Copy keeps only the filled slots of the three-slot work array, so
                ' String.Join adds no empty item.
                Array.Copy(arystrWKaryStat, arystrWClass, index)
                strFilter(7) = " IN (" & String.Join(",", arystrWClass) & ")"
            End If
        End If

    End Sub

#End Region

#Region "プリント範囲 Event"

    Public Sub gFrmプリント範囲_TxtIn(ByVal e As Integer)
        Select Case e
        End Select
    End Sub

    ''' <summary>
    ''' Sets the default ranges when the range form is shown: 日付 from one month back to today, 年月日
    ''' from today to one month ahead. F3 in gFrmプリント範囲_Out restores the same values.
    ''' </summary>
    Public Sub gFrmプリント範囲_ShownGo()
        With gFrmプリント範囲
            .txt日付From.Text = Format(Now.AddMonths(-1), "yyyy/MM/dd")
            .txt日付To.Text = Format(Now, "yyyy/MM/dd")
            .txt年月日From.Text = Format(Now, "yyyy/MM/dd")
            .txt年月日To.Text = Format(Now.AddMonths(1), "yyyy/MM/dd")
            .CntHP.mcntHP_NAME(0) = gHeaderTitle
            .CntHP.mcntHP_Disp()
            .txt店舗From.Focus()
            .txt店舗From.SelectAll()
        End With
    End Sub

    ''' <summary>
    ''' Focus goes to the store box only when 処理店舗 is 99999 and the store item is enabled, since
    ''' otherwise EditFilter fixes or ignores the store; else it goes to the date From box.
    ''' </summary>
    Public Sub gFrmプリント範囲_Disp_New_Go()
        With gFrmプリント範囲
            If gintIni処理店舗 = 99999 Then
                If .gudt項目Data(C_店舗).mintFlag = 1 Then
                    .txt店舗From.Focus()
                    .txt店舗From.SelectAll()
                Else
                    .txt日付From.Focus()
                    .txt日付From.SelectAll()
                End If
            Else
                .txt日付From.Focus()
                .txt日付From.SelectAll()
            End If
        End With
    End Sub

    Public Sub gFrmプリント範囲_TxtChg(ByVal e As Integer)
        With gFrmプリント範囲
            Select Case e
            End Select
        End With
    End Sub

    ''' <summary>
    ''' mblnChk_Cancel is cleared after each lost-focus event whatever its value, so a set flag
    ''' affects one event only.
    ''' </summary>
    Public Sub gFrmプリント範囲_Lost(ByVal e As Integer)
        ' The check lets the handler run after FormClosed has set gFrmプリント範囲 to Nothing.
        If gFrmプリント範囲 Is Nothing Then
        Else
            With gFrmプリント範囲
                If Not .mblnChk_Cancel Then
                    Select Case e
                    End Select
                End If
                .mblnChk_Cancel = False
            End With
        End If
    End Sub

    Public Sub gFrmプリント範囲_Rbn1Chg(ByVal e As Integer)
        Select Case e
            Case 1
            Case 2
            Case 3
            Case 4
            Case 5
        End Select
    End Sub

    Public Sub gFrmプリント範囲_Rbn2Chg(ByVal e As Integer)
        Select Case e
            Case 1
            Case 2
            Case 3
            Case 4
            Case 5
        End Select
    End Sub

    Public Sub gFrmプリント範囲_Rbn3Chg(ByVal e As Integer)
        Select Case e
            Case 1
            Case 2
            Case 3
            Case 4
            Case 5
        End Select
    End Sub

    Public Sub gFrmプリント範囲_Chk1Chg(ByVal e As Integer)
        Select Case e
            Case 1
            Case 2
            Case 3
            Case 4
            Case 5
        End Select
    End Sub

    Public Sub gFrmプリント範囲_Chk2Chg(ByVal e As Integer)
        Select Case e
            Case 1
            Case 2
            Case 3
            Case 4
            Case 5
        End Select
    End Sub

    Public Sub gFrmプリント範囲_Got(ByVal e As Integer)
        ' A repeat of the same e is ignored; only a change of item is handled.
        If mintBakGot_e <> e Then
            mintBakGot_e = e
            With gFrmプリント範囲
                Select Case e
                End Select
            End With
        End If
    End Sub

    ''' <summary>
    ''' Handles function keys, with e the key number. The progress bar and message are reset first;
    ''' F5 to F8 then run the check, the query and their output, and each of those paths resets the
    ''' bar at the end.
    ''' </summary>
    Private Sub gFrmプリント範囲_Out(ByVal e As Integer)
        ' A new report form is created on each call, before the key is known.
        Dim frmRptPrint As New mFrmRptPrint

        With gFrmプリント範囲
            .CntFP.mcntFPintPbar(0) = 20
            .CntFP.mcntFPintPbar(1) = 0
            ' As elsewhere in this file, cntsubFP_Disp(6) is called after the progress-bar values
            ' change and cntsubFP_Disp(5) after the message changes.
            .CntFP.cntsubFP_Disp(6)
            .CntFP.mcntFPstrMsg = ""
            .CntFP.cntsubFP_Disp(5)
            Select Case e
                Case C_F中止
                    gFrmプリント範囲.CntFP.mcntFPintPbar(0) = 0
                    gFrmプリント範囲.CntFP.mcntFPintPbar(1) = 0
                    gFrmプリント範囲.CntFP.cntsubFP_Disp(6)
                    .txt日付From.Text = Format(Now.AddMonths(-1), "yyyy/MM/dd")
                    .txt日付To.Text = Format(Now, "yyyy/MM/dd")
                    .txt年月日From.Text = Format(Now, "yyyy/MM/dd")
                    .txt年月日To.Text = Format(Now.AddMonths(1), "yyyy/MM/dd")
                Case C_F終了
                    ' F1 copies the operator chosen on the range form back to glngIni担当者, which
                    ' FormClosed saves, then closes both forms.
                    glngIni担当者 = .glngIni担当者
                    .Close()
                    Me.Close()
                Case C_F印刷
                    If fnc実行条件チェック() Then
                        If Fncデータ取得実行() Then
                            ' gintPrintType is set before the report form opens: 1 for F5, 2 for
                            ' F6 and 3 for F7.
                            gintPrintType = 1
                            frmRptPrint.ShowDialog()
                            frmRptPrint = Nothing
                        End If
                    End If
                    ' The bar is reset whether or not the output ran.
                    gFrmプリント範囲.CntFP.mcntFPintPbar(0) = 0
                    gFrmプリント範囲.CntFP.mcntFPintPbar(1) = 0
                    gFrmプリント範囲.CntFP.cntsubFP_Disp(6)
                Case C_F即印刷
                    If fnc実行条件チェック() Then
                        If Fncデータ取得実行() Then
                            gintPrintType = 2
                            With gobjCommDB
                                ' F6 shows message 24 before the report form and puts message 25
                                ' in place after it; the display at the end of the case shows it.
                                If .FncGET_MSG(24, 24) Then
                                    gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                                End If
                            End With
                            gFrmプリント範囲.CntFP.cntsubFP_Disp(5)
                            gFrmプリント範囲.CntFP.Refresh()
                            frmRptPrint.ShowDialog()
                            frmRptPrint = Nothing
                            With gobjCommDB
                                If .FncGET_MSG(25, 25) Then
                                    gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                                End If
                            End With
                        End If
                    End If
                    gFrmプリント範囲.CntFP.cntsubFP_Disp(5)
                    gFrmプリント範囲.CntFP.mcntFPintPbar(0) = 0
                    gFrmプリント範囲.CntFP.mcntFPintPbar(1) = 0
                    gFrmプリント範囲.CntFP.cntsubFP_Disp(6)
                Case C_FＰＤＦ
                    If fnc実行条件チェック() Then
                        If Fncデータ取得実行() Then
                            With gobjCommDB
                                If .FncGET_MSG(28, 28) Then
                                    gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                                End If
                            End With
                            gFrmプリント範囲.CntFP.cntsubFP_Disp(5)
                            ' The report form opens for PDF only when the file dialog returned
                            ' status 0.
                            If subPDFFile_Out() = 0 Then
                                gintPrintType = 3
                                frmRptPrint.ShowDialog()
                                frmRptPrint = Nothing
                            End If
                        Else
                            ' When no data came back the PDF message is cleared; SubNo_Data has
                            ' already shown its box.
                            gFrmプリント範囲.CntFP.mcntFPstrMsg = ""
                            .CntFP.cntsubFP_Disp(5)
                        End If
                    End If
                    gFrmプリント範囲.CntFP.mcntFPintPbar(0) = 0
                    gFrmプリント範囲.CntFP.mcntFPintPbar(1) = 0
                    gFrmプリント範囲.CntFP.cntsubFP_Disp(6)
                ' F8 writes the CSV through subＣＳＶ書出処理 after the same check and query as the other
                ' outputs.
                Case C_FＣＳＶ
                    If fnc実行条件チェック() Then
                        If Fncデータ取得実行() Then
                            subＣＳＶ書出処理()
                        End If
                    End If
                    gFrmプリント範囲.CntFP.mcntFPintPbar(0) = 0
                    gFrmプリント範囲.CntFP.mcntFPintPbar(1) = 0
                    gFrmプリント範囲.CntFP.cntsubFP_Disp(6)
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Both failures show message 17 and return False: an error flagged on the range form, or none
    ''' of the three status boxes checked. The second check also keeps Fncデータ取得実行 from building a
    ''' WITH clause with no SELECT in it.
    ''' </summary>
    Private Function fnc実行条件チェック() As Boolean
        fnc実行条件チェック = True
        With gFrmプリント範囲
            If .mblnERR_On Then
                With gobjCommDB
                    If .FncGET_MSG(17, 17) Then
                        gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With
                .CntFP.cntsubFP_Disp(5)
                fnc実行条件チェック = False
                Exit Function
            End If
            If Not .chk1_1.Checked And Not .chk1_2.Checked And Not .chk1_3.Checked Then
                With gobjCommDB
                    If .FncGET_MSG(17, 17) Then
                        gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With
                .CntFP.cntsubFP_Disp(5)
                fnc実行条件チェック = False
                Exit Function
            End If
        End With
    End Function

    ''' <summary>
    ''' Uses the same save-dialog fields of gobjCommDB as the CSV export, with a PDF filter and the
    ''' PDF folder, and returns the dialog status.
    ''' </summary>
    Private Function subPDFFile_Out() As Integer
        ' Unlike the CSV export, the folder is always gstrIniPDF_PATH, and the chosen folder is
        ' not recorded as a last path.
        Dim intStatus As Integer

        gobjCommDB.mstrCSV_Write_Title = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "ＰＤＦ書出し"
        gobjCommDB.mstrCSV_Write_Path = gstrIniPDF_PATH
        gobjCommDB.mstrCSV_Write_Name = Replace(Replace(gHeaderTitle, "　", ""), " ", "") & "_" & gstrPGMID & ".PDF"
        gobjCommDB.mstrCSV_Write_Filter = "PDFファイル(*.pdf)|*.PDF"
        gobjCommDB.mstrCSV_Write_Filter_Chk = ".PDF"
        gobjCommDB.pfcCSV_Write_Main()
        intStatus = gobjCommDB.mintCSV_Write_Status
        ' Status 0 shows message 29, 1 shows 21, 2 shows 22 and any other value 20.
        Select Case intStatus
            Case 0                              ' 正常終了
                With gobjCommDB
                    If .FncGET_MSG(29, 29) Then
                        gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                End With
                gFrmプリント範囲.CntFP.cntsubFP_Disp(5)
            Case 1                              ' 処理中止
                With gobjCommDB
                    If .FncGET_MSG(21, 21) Then
                        gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                    gFrmプリント範囲.CntFP.cntsubFP_Disp(5)
                End With
            Case 2
                With gobjCommDB
                    If .FncGET_MSG(22, 22) Then
                        gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                    gFrmプリント範囲.CntFP.cntsubFP_Disp(5)
                End With
            Case Else                       ' 異常終了
                With gobjCommDB
                    If .FncGET_MSG(20, 20) Then
                        gFrmプリント範囲.CntFP.mcntFPstrMsg = .mstrMsg_1
                    End If
                    gFrmプリント範囲.CntFP.cntsubFP_Disp(5)
                End With
        End Select
        subPDFFile_Out = intStatus
    End Function

#End Region

    ''' <summary>
    ''' XmlSerializer writes and reads each public field as an element of the same name, in
    ''' declaration order. A renamed field no longer matches files already on disk and is read as
    ''' Nothing.
    ''' </summary>
    Public Structure XmlData
        ''' <summary>
        ''' Legend row: written by subXML_NoFile but never parsed.
        ''' </summary>
        Public Xml名称 As String
        Public Xmlタイトル As String
        Public Xml店舗 As String
        Public Xml年月 As String
        Public Xml日付 As String
        Public Xml大分類 As String
        Public Xml分類 As String
        Public Xml部門 As String
        Public Xml仕入先 As String
        Public Xmlメーカー As String
        Public Xml商品 As String
        Public Xml得意先 As String
        Public Xml担当者 As String
        Public Xmlクラス As String
        Public Xml委託 As String
        Public Xmlレポート As String
        Public Xmlレジ As String
        Public Xml品番 As String
        Public Xmlカラー As String
        Public Xmlサイズ As String
        Public Xml季節 As String
        Public Xml年月日 As String
        Public Xml年月日２ As String
        Public Xml年月日３ As String
        Public Xml年月日４ As String
        ''' <summary>
        ''' These three may be absent from a file; subXml_to_項目Data skips them when they are Nothing
        ''' or empty.
        ''' </summary>
        Public Xml年月日５ As String
        Public Xml店舗１ As String
        Public Xmlテンダー As String
        Public Xmlチェック1 As String
        Public Xmlチェック2 As String
        Public Xmlラジオ1 As String
        Public Xmlラジオ2 As String
        Public Xmlラジオ3 As String
        ''' <summary>
        ''' Rows A to D fill header entries 1 to 4; B supplies the CSV headings.
        ''' </summary>
        Public Xml帳票ヘッダーA As String
        Public Xml帳票ヘッダーB As String
        Public Xml帳票ヘッダーC As String
        Public Xml帳票ヘッダーD As String
        ''' <summary>
        ''' Shown in header slot 11 when not blank and copied to gstrPrinterNm.
        ''' </summary>
        Public Xmlプリンター As String
    End Structure

End Class
