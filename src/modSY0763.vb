Imports System.Data.OracleClient

''' <summary>
''' The start of the program and the globals its forms, report and classes share.
''' </summary>
Public Module modSY0763

#Region "構造体"
    ''' <summary>
    ''' The only member; Main makes six of these, since ReDim gudtCommandData(5) gives indices 0 to
    ''' 5.
    ''' </summary>
    Public Structure udtCommandData
        Public mstrCommand As String
    End Structure

    ''' <summary>
    ''' One entry per input item of the screen definition; Main makes 29 of them (ReDim 28 gives
    ''' indices 0 to 28). Each Init pair holds a From and a To value, both as text and as Long.
    ''' </summary>
    Public Structure udt項目Data
        Public mstrName As String
        Public mintFlag As Integer
        Public mintKey As Integer
        Public mintPosX As Integer
        Public mintPosY As Integer
        Public mintIndex As Integer
        Public mintTabStop As Integer
        Public mintHome As Integer
        Public mintOrder As Integer
        Public mintNoteFlag As Integer
        Public mstrNoteContents As String
        Public mintToTxtFlag As Integer
        Public mstrInitFrom As String
        Public mstrInitTo As String
        Public mlngInitFrom As Long
        Public mlngInitTo As Long
        Public mintNnsMaxByte As Integer
        Public mintCopyFlag As Integer
        Public mstrMemo1 As String
        Public mstrMemo2 As String
    End Structure

    ''' <summary>One check box group or radio button group of the screen definition.</summary>
    Public Structure udtボックス項目Data
        Public mintFlag As Integer
        Public mstrGbxNm As String
        Public mintLocationX As Integer
        Public mintLocationY As Integer
        Public mintSizeWidth As Integer
        Public mintSizeHeight As Integer
        Public mblnchkNm1Flag, mblnchkNm2Flag, mblnchkNm3Flag, mblnchkNm4Flag As Boolean
        Public mblnchkNm5Flag, mblnchkNm6Flag, mblnchkNm7Flag, mblnchkNm8Flag As Boolean
        Public mintchkNm1_X, mintchkNm2_X, mintchkNm3_X, mintchkNm4_X As Integer
        Public mintchkNm5_X, mintchkNm6_X, mintchkNm7_X, mintchkNm8_X As Integer
        Public mintchkNm1_Y, mintchkNm2_Y, mintchkNm3_Y, mintchkNm4_Y As Integer
        Public mintchkNm5_Y, mintchkNm6_Y, mintchkNm7_Y, mintchkNm8_Y As Integer
        Public mstrchkNm1, mstrchkNm2, mstrchkNm3, mstrchkNm4 As String
        Public mstrchkNm5, mstrchkNm6, mstrchkNm7, mstrchkNm8 As String
        ''' <summary>
        ''' Checked states exist for the first three names only, against eight names, positions and
        ''' flags.
        ''' </summary>
        Public mblnchkNm1_Chk, mblnchkNm2_Chk, mblnchkNm3_Chk As Boolean
    End Structure

    ''' <summary>
    ''' Holds 31 header names, numbered 0 to 30; Main makes five of these rows (indices 0 to 4).
    ''' </summary>
    Public Structure udt帳票ヘッダー項目Data
        Public mstrHeaderNm0, mstrHeaderNm1, mstrHeaderNm2, mstrHeaderNm3, mstrHeaderNm4, mstrHeaderNm5 As String
        Public mstrHeaderNm6, mstrHeaderNm7, mstrHeaderNm8, mstrHeaderNm9, mstrHeaderNm10 As String
        Public mstrHeaderNm11, mstrHeaderNm12, mstrHeaderNm13, mstrHeaderNm14, mstrHeaderNm15 As String
        Public mstrHeaderNm16, mstrHeaderNm17, mstrHeaderNm18, mstrHeaderNm19, mstrHeaderNm20 As String
        Public mstrHeaderNm21, mstrHeaderNm22, mstrHeaderNm23, mstrHeaderNm24, mstrHeaderNm25 As String
        Public mstrHeaderNm26, mstrHeaderNm27, mstrHeaderNm28, mstrHeaderNm29, mstrHeaderNm30 As String
    End Structure
#End Region

#Region "共通オブジェクト"
    ''' <summary>
    ''' Main creates this form before the host form, and the key panel in gcntFP is read from it at
    ''' once, so it must exist first.
    ''' </summary>
    Public gFrmプリント範囲 As Frmプリント範囲.Frmプリント範囲
    Public gobjCommDB As clsCommDB.clsCommDB
    Public gobjSNAME As clsSNAME.clsSNAME
    Public gFrmMs_Get As frmMASTER_GET.frmMASTER_GET
    Public gobjSyohn As clsSYOHN.clsSYOHN
    Public gobj日付管理 As cls日付管理.cls日付管理
    ''' <summary>The range form's key panel; the report moves its progress bar.</summary>
    Public gcntFP As Frmプリント範囲.CntFP
    Public mcnnMate As OracleConnection
    Public strFilter() As String
    ''' <summary>
    ''' The rows that mFrmRptPrint runs the report RptSY0763_Out over.
    ''' </summary>
    Public gDBTableM As DataTable
    Public gdtbSyohn_H As DataTable
    Public gdtbKyaku_H As DataTable
#End Region

#Region "画面定義"
    Public gudtCommandData() As udtCommandData
    Public gudt項目Data() As udt項目Data
    Public gudtチェックボックス項目Data() As udtボックス項目Data
    Public gudtラジオボックス項目Data() As udtボックス項目Data
    Public gudt帳票ヘッダー項目Data() As udt帳票ヘッダー項目Data
    Public gHeaderTitle As String
#End Region

#Region "プログラム情報"
    ''' <summary>
    ''' Shown in the report window's title, followed by gHeaderTitle.
    ''' </summary>
    Public Const gstrPGMID As String = "SY0763"
    Public gstrName As String = "前受情報"
    Public gstrVER As String
    Public gstrAPL_PATH As String
    ''' <summary>
    ''' Read by mFrmRptPrint.OnLoad: 1 shows the viewer, 2 prints and 3 exports. Any other value
    ''' leaves the window empty and sets no DialogResult.
    ''' </summary>
    Public gintPrintType As Integer
    ''' <summary>
    ''' An empty name means the default printer, since mFrmRptPrint sets PrinterName only when this
    ''' is not "".
    ''' </summary>
    Public gstrPrinterNm As String
    Public gintSTART_Date As Integer
    Public gintSTART_Time As Integer
#End Region

#Region "初期設定"
    Public gintIni会社, gintIni店舗, gintIni端末, gintInt複数起動 As Integer
    Public gstrIni名称, gstrIni端末名称, gstrIniオラクル As String
    Public glngIni担当者 As Long
    Public gstrIniCSV_READ_PATH, gstrIniCSV_READ_PATHLast As String
    Public gintIniCSV_READ_Last As Integer
    Public gstrIniCSV_WRITE_PATH, gstrIniCSV_WRITE_PATHLast As String
    Public gintIniCSV_WRITE_Last As Integer
    Public gstrIniEXCEL_PATH, gstrIniPDF_PATH, gstrIniLOG_PATH, gstrIniLOG As String
    Public gintIni端末Level, gintIni担当Level, gintIniメンテMode As Integer
    Public gblnIni実行chk As Boolean
    Public gintIniSuperPassWord, gintIniPrintNo, gintIni検索, gintIni処理店舗 As Integer
    Public gstrIniプリンター As String
    Public gintIni週開始曜日, gintIni下代表示, gintIniTotalPage As Integer
#End Region

#Region "マスタ設定値"
    Public gint期首, gint締日 As Integer
    Public gintEOSCD, gintSyohnTenpoLock, gintIniCYOUAI, gint数量少数桁 As Integer
#End Region

#Region "ファンクションキー色"
    ''' <summary>
    ''' Four pairs of colours; the second colour of every pair is black, so only the first colour
    ''' tells the four apart.
    ''' </summary>
    Public gcolB表示 As Color = Color.LightSkyBlue
    Public gcolF表示 As Color = Color.Black
    Public gcolB即印字 As Color = Color.LightGreen
    Public gcolF即印字 As Color = Color.Black
    Public gcolBＰＤＦ As Color = Color.Khaki
    Public gcolFＰＤＦ As Color = Color.Black
    Public gcolBＣＳＶ As Color = Color.PaleTurquoise
    Public gcolFＣＳＶ As Color = Color.Black
#End Region

    ''' <summary>
    ''' Creates the shared objects, then runs the host form mFrmSY0763, which opens the range form.
    ''' </summary>
    Public Sub Main()
        ' Comes first because it must run before any form is created.
        Application.EnableVisualStyles()
        ' ReDim takes upper bounds, so (5) gives six elements; the same holds for the four arrays
        ' below.
        ReDim gudtCommandData(5)
        ReDim gudt項目Data(28)
        ReDim gudtチェックボックス項目Data(2)
        ReDim gudtラジオボックス項目Data(3)
        ReDim gudt帳票ヘッダー項目Data(4)
        ' Created without a connection string, so it cannot be opened until one is set.
        mcnnMate = New OracleConnection
        gDBTableM = New DataTable
        gdtbSyohn_H = New DataTable
        gdtbKyaku_H = New DataTable
        gobjCommDB = New clsCommDB.clsCommDB
        gobjSNAME = New clsSNAME.clsSNAME
        gobjSyohn = New clsSYOHN.clsSYOHN
        gobj日付管理 = New cls日付管理.cls日付管理
        gFrmMs_Get = New frmMASTER_GET.frmMASTER_GET
        ' Must exist before the next line reads its CntFP.
        gFrmプリント範囲 = New Frmプリント範囲.Frmプリント範囲
        gcntFP = gFrmプリント範囲.CntFP
        Dim frmHost As New mFrmSY0763
        ' Mono drops the close of a disabled form, and the designer disables the host; enabled, it can
        ' close itself. The modal range form keeps it from taking input.
        frmHost.Enabled = True
        ' Under Mono the end of the loop that a form closed inside the range form's modal loop asks for
        ' is lost with that loop; the loop ends here instead, once the host is closed.
        Dim idle As EventHandler = Sub()
                                       ' Runs each time the message loop goes idle, but acts only
                                       ' once the host form has closed; a form shown with Show is
                                       ' disposed when it closes.
                                       If frmHost.IsDisposed Then
                                           ' Removed before ExitThread so it never fires again and
                                           ' the static Application.Idle event no longer holds the
                                           ' closure over frmHost.
                                           RemoveHandler Application.Idle, idle
                                           Application.ExitThread()
                                       End If
                                   End Sub
        AddHandler Application.Idle, idle
        ' Show is used instead of Run(frmHost), so the loop below has no main form; closing the
        ' host does not end it, and only the idle handler's ExitThread does.
        frmHost.Show()
        ' Returns only after ExitThread; Main then ends and the program exits.
        Application.Run()
    End Sub

End Module
