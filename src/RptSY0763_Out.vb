Imports clsCommDB = clsCommDB.clsCommDB

''' <summary>
''' Report that prints gDBTableM row by row. Each FetchData call hands over one row, and the layout
''' groups the rows into store and slip sections. The row count is read when the object is created,
''' so gDBTableM has to be filled before New is called.
''' </summary>
Partial Public Class RptSY0763_Out
    Inherits DataDynamics.ActiveReports.ActiveReport
    ''' <summary>
    ''' Index of the next gDBTableM row to hand to FetchData. FetchData ends the report once this
    ''' passes the last row.
    ''' </summary>
    Private mintI As Integer = 0
    ''' <summary>
    ''' Counter for the alternating detail background. The slip header and the group footers reset
    ''' it to 0, so every slip starts on a white line.
    ''' </summary>
    Private mintDetailCnt As Integer = 1
    ''' <summary>
    ''' mintGyo has no initializer here, and New sets it to 0 explicitly after the layout is loaded.
    ''' That is the same as the Integer default, so a newly built report always starts with mintGyo
    ''' at 0.
    ''' </summary>
    Private mintGyo As Integer
    ''' <summary>
    ''' mintDataMax has no initializer and is not set in the constructor, so it holds the Integer
    ''' default 0 until another member assigns it. It is separate from mintDetailMax, which reads
    ''' gDBTableM while the object is built.
    ''' </summary>
    Private mintDataMax As Integer
    ''' <summary>
    ''' Read once from gDBTableM when the report object is built, not when data is fetched. Rows
    ''' added to the table after that are not printed.
    ''' </summary>
    Private mintDetailMax As Integer = gDBTableM.Rows.Count
    ''' <summary>
    ''' mintMaxPage and mintPage start at the Integer default 0; neither the constructor nor
    ''' InitializeReport assigns them.
    ''' </summary>
    Private mintMaxPage As Integer
    Private mintPage As Integer
    ''' <summary>
    ''' Boolean field with no initializer, so it starts as False on every new report object.
    ''' </summary>
    Private mbln1LinePrint As Boolean
    ''' <summary>
    ''' mintSeq, mintTenpo and mintInitFlag are instance Integer fields left at 0 by construction.
    ''' Each report object keeps its own copy, so two reports built one after the other do not share
    ''' these values.
    ''' </summary>
    Private mintSeq As Integer
    Private mintTenpo As Integer
    Private mintInitFlag As Integer
    ''' <summary>
    ''' Holds a DataRow reference and is still Nothing after construction. Any code that reads its
    ''' columns needs it assigned first, or the access throws NullReferenceException.
    ''' </summary>
    Private mRow_M As DataRow

    ''' <summary>
    ''' Declared WithEvents so the Format handlers bound with Handles can fire. They stay Nothing
    ''' until InitializeReport assigns them, by name, from the Sections of the loaded layout.
    ''' </summary>
    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader = Nothing
    ''' <summary>
    ''' Looked up in InitializeReport by the string "GrpHTENPO", so the section name in the .rpx has
    ''' to match that text exactly.
    ''' </summary>
    Private WithEvents GrpHTENPO As DataDynamics.ActiveReports.GroupHeader = Nothing
    ''' <summary>
    ''' Taken from the section named GrpHDENP. InitializeReport reads 16 of its controls, indexes 0
    ''' to 15, and casts every one as Label.
    ''' </summary>
    Private WithEvents GrpHDENP As DataDynamics.ActiveReports.GroupHeader = Nothing
    ''' <summary>
    ''' InitializeReport maps indexes 0 to 15 of this section's Controls onto lblGYO through lblErr,
    ''' all cast as Label.
    ''' </summary>
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail = Nothing
    ''' <summary>
    ''' This group footer supplies 31 control fields, indexes 0 to 30, mixing TextBox, Label and
    ''' Line types.
    ''' </summary>
    Private WithEvents GrpFDENP As DataDynamics.ActiveReports.GroupFooter = Nothing
    ''' <summary>
    ''' Assigned from the layout by name, but InitializeReport takes no control fields from this
    ''' footer.
    ''' </summary>
    Private WithEvents GrpFTENPO As DataDynamics.ActiveReports.GroupFooter = Nothing
    ''' <summary>
    ''' Assigned from the layout by name; no control field is read from its Controls.
    ''' </summary>
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter = Nothing


    ''' <summary>
    ''' InitializeReport takes each control field from its section's Controls by position, not by
    ''' name. Reordering controls in the layout shifts which control a field points to. A Label
    ''' landing where a TextBox is expected makes the CType cast fail.
    ''' </summary>
    Private txtHead As DataDynamics.ActiveReports.TextBox
    ''' <summary>
    ''' Label1, Label3 and Label4 sit at PageHeader indexes 1, 2 and 3, directly after txtHead at 0;
    ''' no field named Label2 is declared.
    ''' </summary>
    Private Label1 As DataDynamics.ActiveReports.Label
    Private Label3 As DataDynamics.ActiveReports.Label
    Private Label4 As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' txtPGMID, txtVer and txtSEQ are TextBox controls at PageHeader indexes 4, 5 and 6, with
    ''' Label controls on both sides. Swapping one of them with a neighbour breaks two casts.
    ''' </summary>
    Private txtPGMID As DataDynamics.ActiveReports.TextBox
    Private txtVer As DataDynamics.ActiveReports.TextBox
    Private txtSEQ As DataDynamics.ActiveReports.TextBox
    ''' <summary>
    ''' lblDATE is a Label at index 7, while txtPage and txtTotalPage at indexes 8 and 9 are TextBox
    ''' controls.
    ''' </summary>
    Private lblDATE As DataDynamics.ActiveReports.Label
    Private txtPage As DataDynamics.ActiveReports.TextBox
    Private txtTotalPage As DataDynamics.ActiveReports.TextBox
    Private Label5 As DataDynamics.ActiveReports.Label
    Private Label6 As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' Line1 is the Line at PageHeader index 12; the header labels start right after it at 13.
    ''' </summary>
    Private Line1 As DataDynamics.ActiveReports.Line
    ''' <summary>
    ''' The lblH fields take PageHeader indexes 13 to 32 in the order declared here, which is not
    ''' numeric order. lblH7 is not in this run, and lblH11 comes after lblH12 and lblH13.
    ''' </summary>
    Private lblH0 As DataDynamics.ActiveReports.Label
    Private lblH1 As DataDynamics.ActiveReports.Label
    Private lblH2 As DataDynamics.ActiveReports.Label
    Private lblH3 As DataDynamics.ActiveReports.Label
    Private lblH4 As DataDynamics.ActiveReports.Label
    Private lblH5 As DataDynamics.ActiveReports.Label
    Private lblH6 As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' lblH8 is at index 20 directly after lblH6 at 19; lblH7 is read much later, at index 81.
    ''' </summary>
    Private lblH8 As DataDynamics.ActiveReports.Label
    Private lblH9 As DataDynamics.ActiveReports.Label
    Private lblH10 As DataDynamics.ActiveReports.Label
    Private lblH12 As DataDynamics.ActiveReports.Label
    Private lblH13 As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' lblH11 is at index 25, after lblH12 at 23 and lblH13 at 24. Reordering these three controls
    ''' by their names in the layout would point all three fields at the wrong labels.
    ''' </summary>
    Private lblH11 As DataDynamics.ActiveReports.Label
    Private lblH14 As DataDynamics.ActiveReports.Label
    Private lblH15 As DataDynamics.ActiveReports.Label
    Private lblH16 As DataDynamics.ActiveReports.Label
    Private lblH17 As DataDynamics.ActiveReports.Label
    Private lblH18 As DataDynamics.ActiveReports.Label
    Private lblH19 As DataDynamics.ActiveReports.Label
    Private lblH20 As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' lbl1 to lbl6 take consecutive PageHeader indexes 33 to 38.
    ''' </summary>
    Private lbl1 As DataDynamics.ActiveReports.Label
    Private lbl2 As DataDynamics.ActiveReports.Label
    Private lbl3 As DataDynamics.ActiveReports.Label
    Private lbl4 As DataDynamics.ActiveReports.Label
    Private lbl5 As DataDynamics.ActiveReports.Label
    Private lbl6 As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' The Kara labels for 1 to 4 are at indexes 39 to 42, with lbl4Kara at 41 ahead of lbl3Kara at
    ''' 42.
    ''' </summary>
    Private lbl1Kara As DataDynamics.ActiveReports.Label
    Private lbl2Kara As DataDynamics.ActiveReports.Label
    Private lbl4Kara As DataDynamics.ActiveReports.Label
    Private lbl3Kara As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' The From and To labels for 1 and 2 alternate at indexes 43 to 46. For 3 and 4 the order is
    ''' lbl3From 47, lbl4From 48, lbl3To 49, lbl4To 50.
    ''' </summary>
    Private lbl1From As DataDynamics.ActiveReports.Label
    Private lbl1To As DataDynamics.ActiveReports.Label
    Private lbl2From As DataDynamics.ActiveReports.Label
    Private lbl2To As DataDynamics.ActiveReports.Label
    Private lbl3From As DataDynamics.ActiveReports.Label
    Private lbl4From As DataDynamics.ActiveReports.Label
    Private lbl3To As DataDynamics.ActiveReports.Label
    Private lbl4To As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' Indexes 51 to 56 group the 5 and 6 labels by kind: both Kara labels, then both From, then
    ''' both To.
    ''' </summary>
    Private lbl5Kara As DataDynamics.ActiveReports.Label
    Private lbl6Kara As DataDynamics.ActiveReports.Label
    Private lbl5From As DataDynamics.ActiveReports.Label
    Private lbl6From As DataDynamics.ActiveReports.Label
    Private lbl5To As DataDynamics.ActiveReports.Label
    Private lbl6To As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' Indexes 57 to 64 repeat that grouping for 7 and 8: lbl7 and lbl8, then both Kara, both From,
    ''' both To.
    ''' </summary>
    Private lbl7 As DataDynamics.ActiveReports.Label
    Private lbl8 As DataDynamics.ActiveReports.Label
    Private lbl7Kara As DataDynamics.ActiveReports.Label
    Private lbl8Kara As DataDynamics.ActiveReports.Label
    Private lbl7From As DataDynamics.ActiveReports.Label
    Private lbl8From As DataDynamics.ActiveReports.Label
    Private lbl7To As DataDynamics.ActiveReports.Label
    Private lbl8To As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' The block for 9 and 10 follows its own order: lbl9 65, lbl10 66, lbl9Kara 67, lbl9From 68,
    ''' lbl10From 69, lbl9To 70, lbl10To 71, and lbl10Kara last at 72.
    ''' </summary>
    Private lbl9 As DataDynamics.ActiveReports.Label
    Private lbl10 As DataDynamics.ActiveReports.Label
    Private lbl9Kara As DataDynamics.ActiveReports.Label
    Private lbl9From As DataDynamics.ActiveReports.Label
    Private lbl10From As DataDynamics.ActiveReports.Label
    Private lbl9To As DataDynamics.ActiveReports.Label
    Private lbl10To As DataDynamics.ActiveReports.Label
    Private lbl10Kara As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' LineHead is the second Line in the page header, at index 73, between the numbered label
    ''' blocks and lbl12 at 74.
    ''' </summary>
    Private LineHead As DataDynamics.ActiveReports.Line
    ''' <summary>
    ''' lbl12 at 74 comes before lbl11 at 75, and lbl13 follows at 76.
    ''' </summary>
    Private lbl12 As DataDynamics.ActiveReports.Label
    Private lbl11 As DataDynamics.ActiveReports.Label
    Private lbl13 As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' lblH22 to lblH25 take PageHeader indexes 77 to 80. The two fields declared in between come
    ''' from GrpHTENPO, not from PageHeader.
    ''' </summary>
    Private lblH22 As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' lblTENPONM is GrpHTENPO index 0 and lblTENPOCD is index 1; these are the only controls taken
    ''' from that header.
    ''' </summary>
    Private lblTENPONM As DataDynamics.ActiveReports.Label
    Private lblTENPOCD As DataDynamics.ActiveReports.Label
    Private lblH23 As DataDynamics.ActiveReports.Label
    Private lblH24 As DataDynamics.ActiveReports.Label
    Private lblH25 As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' lblH7 sits at PageHeader index 81, out of its numeric place. Label7 at 82 and lblH21 at 83
    ''' follow it, and 83 is the last PageHeader index read.
    ''' </summary>
    Private lblH7 As DataDynamics.ActiveReports.Label
    Private Label7 As DataDynamics.ActiveReports.Label
    Private lblH21 As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' lblDDATE through lblMEMO1 map to GrpHDENP indexes 0 to 15 in this declaration order.
    ''' </summary>
    Private lblDDATE As DataDynamics.ActiveReports.Label
    Private lblOTIME As DataDynamics.ActiveReports.Label
    Private lblREGNO As DataDynamics.ActiveReports.Label
    Private lblDENP As DataDynamics.ActiveReports.Label
    Private lblSTAT_NM As DataDynamics.ActiveReports.Label
    Private lblKYAKU As DataDynamics.ActiveReports.Label
    Private lblOTANTO As DataDynamics.ActiveReports.Label
    Private lblKYAKU_NM As DataDynamics.ActiveReports.Label
    Private lblOTANTO_NM As DataDynamics.ActiveReports.Label
    Private lblTEL As DataDynamics.ActiveReports.Label
    Private lblBARCODE As DataDynamics.ActiveReports.Label
    Private lblRDATE As DataDynamics.ActiveReports.Label
    Private lblRETIME As DataDynamics.ActiveReports.Label
    Private lblRTENPO As DataDynamics.ActiveReports.Label
    Private lblRTENPO_NM As DataDynamics.ActiveReports.Label
    Private lblMEMO1 As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' lblGYO through lblErr map to Detail indexes 0 to 15 in this declaration order.
    ''' </summary>
    Private lblGYO As DataDynamics.ActiveReports.Label
    Private lblSIIRE As DataDynamics.ActiveReports.Label
    Private lblJAN As DataDynamics.ActiveReports.Label
    Private lblBUMON As DataDynamics.ActiveReports.Label
    Private lblNM As DataDynamics.ActiveReports.Label
    Private lblKOSU As DataDynamics.ActiveReports.Label
    Private lblTENPO As DataDynamics.ActiveReports.Label
    Private lblDKINS As DataDynamics.ActiveReports.Label
    Private lblUKINS As DataDynamics.ActiveReports.Label
    Private lblNEBKS As DataDynamics.ActiveReports.Label
    Private lblURKEIS As DataDynamics.ActiveReports.Label
    Private lblURKEI As DataDynamics.ActiveReports.Label
    Private lblDKEIS As DataDynamics.ActiveReports.Label
    Private lblDENP_KEY As DataDynamics.ActiveReports.Label
    Private lblEOSCD As DataDynamics.ActiveReports.Label
    Private lblErr As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' The GrpFDENP TextBox pairs run from 10 down to 2 at indexes 0 to 17, with SUM_T_KIN before
    ''' KAMOKUNM. The exception is that lblKAMOKUNM_8 is at 3 and lblKAMOKUNM_9 at 5.
    ''' </summary>
    Private lblSUM_T_KIN_10 As DataDynamics.ActiveReports.TextBox
    Private lblKAMOKUNM_10 As DataDynamics.ActiveReports.TextBox
    Private lblSUM_T_KIN_9 As DataDynamics.ActiveReports.TextBox
    ''' <summary>
    ''' lblKAMOKUNM_8 sits at index 3 next to lblSUM_T_KIN_9, and lblKAMOKUNM_9 at 5 next to
    ''' lblSUM_T_KIN_8. Position does not follow the number in the name here.
    ''' </summary>
    Private lblKAMOKUNM_8 As DataDynamics.ActiveReports.TextBox
    Private lblSUM_T_KIN_8 As DataDynamics.ActiveReports.TextBox
    Private lblKAMOKUNM_9 As DataDynamics.ActiveReports.TextBox
    Private lblSUM_T_KIN_7 As DataDynamics.ActiveReports.TextBox
    Private lblKAMOKUNM_7 As DataDynamics.ActiveReports.TextBox
    Private lblSUM_T_KIN_6 As DataDynamics.ActiveReports.TextBox
    Private lblKAMOKUNM_6 As DataDynamics.ActiveReports.TextBox
    Private lblSUM_T_KIN_5 As DataDynamics.ActiveReports.TextBox
    Private lblKAMOKUNM_5 As DataDynamics.ActiveReports.TextBox
    Private lblSUM_T_KIN_4 As DataDynamics.ActiveReports.TextBox
    Private lblKAMOKUNM_4 As DataDynamics.ActiveReports.TextBox
    Private lblSUM_T_KIN_3 As DataDynamics.ActiveReports.TextBox
    Private lblKAMOKUNM_3 As DataDynamics.ActiveReports.TextBox
    Private lblSUM_T_KIN_2 As DataDynamics.ActiveReports.TextBox
    Private lblKAMOKUNM_2 As DataDynamics.ActiveReports.TextBox
    ''' <summary>
    ''' lblSUM_D_URKEIS and lblSUM_D_KOSU are TextBox controls at indexes 18 and 19 despite their
    ''' lbl prefix, so in the layout they have to stay TextBox controls.
    ''' </summary>
    Private lblSUM_D_URKEIS As DataDynamics.ActiveReports.TextBox
    Private lblSUM_D_KOSU As DataDynamics.ActiveReports.TextBox
    ''' <summary>
    ''' Label33 at 20 and Line at 21 break the TextBox run. The field named Line has the same name
    ''' as the ActiveReports type, and every declaration here writes the type fully qualified.
    ''' </summary>
    Private Label33 As DataDynamics.ActiveReports.Label
    Private Line As DataDynamics.ActiveReports.Line
    ''' <summary>
    ''' The pair for 1 is split: lblSUM_T_KIN_1 at 22, the field named Label at 23, then
    ''' lblKAMOKUNM_1 at 24.
    ''' </summary>
    Private lblSUM_T_KIN_1 As DataDynamics.ActiveReports.TextBox
    Private Label As DataDynamics.ActiveReports.Label
    Private lblKAMOKUNM_1 As DataDynamics.ActiveReports.TextBox
    ''' <summary>
    ''' Line3 at 25 and Line2 at 30 are the other Line controls of GrpFDENP. Label20, lblRECIEVEDNM,
    ''' lblRECEIVED and lblBALANCE fill indexes 26 to 29.
    ''' </summary>
    Private Line3 As DataDynamics.ActiveReports.Line
    Private Label20 As DataDynamics.ActiveReports.Label
    Private lblRECIEVEDNM As DataDynamics.ActiveReports.Label
    Private lblRECEIVED As DataDynamics.ActiveReports.Label
    Private lblBALANCE As DataDynamics.ActiveReports.Label
    Private Line2 As DataDynamics.ActiveReports.Line

    ''' <summary>
    ''' Construction runs in this order: the base constructor, then the field initializers (where
    ''' mintDetailMax reads gDBTableM.Rows.Count), then InitializeReport, then the mintGyo
    ''' assignment.
    ''' </summary>
    Public Sub New()
        ' VB runs the instance field initializers right after this base call. If gDBTableM is
        ' Nothing at this point, reading its Rows throws NullReferenceException before any layout
        ' is loaded.
        MyBase.New()
        ' The layout has to be loaded here, before any section or control field is touched. Every
        ' field above stays Nothing until InitializeReport has run.
        InitializeReport()
        ' Same value as the Integer default. It is assigned after InitializeReport, so it does not
        ' depend on anything the layout load does.
        mintGyo = 0
    End Sub

    ''' <summary>
    ''' Loads the layout RptSY0763_Out.rpx (an embedded resource) and takes each section by name and each
    ''' control field by its index in its section's Controls.
    ''' </summary>
    Private Sub InitializeReport()
        ' The resource name is the assembly manifest name: root namespace plus file name. Renaming
        ' the project's root namespace or the .rpx file means this string has to change too, or
        ' the layout does not load.
        Me.LoadLayout(Me.GetType, "SY0763.RptSY0763_Out.rpx")
        ' All section fields are set before any control, because each control lookup below goes
        ' through one of them. Reading a control while its section field is still Nothing throws
        ' NullReferenceException. Assigning a WithEvents field also attaches its Handles-clause
        ' handlers.
        Me.PageHeader = CType(Me.Sections("PageHeader"), DataDynamics.ActiveReports.PageHeader)
        Me.GrpHTENPO = CType(Me.Sections("GrpHTENPO"), DataDynamics.ActiveReports.GroupHeader)
        Me.GrpHDENP = CType(Me.Sections("GrpHDENP"), DataDynamics.ActiveReports.GroupHeader)
        Me.Detail = CType(Me.Sections("Detail"), DataDynamics.ActiveReports.Detail)
        Me.GrpFDENP = CType(Me.Sections("GrpFDENP"), DataDynamics.ActiveReports.GroupFooter)
        Me.GrpFTENPO = CType(Me.Sections("GrpFTENPO"), DataDynamics.ActiveReports.GroupFooter)
        Me.PageFooter = CType(Me.Sections("PageFooter"), DataDynamics.ActiveReports.PageFooter)
        ' PageHeader controls are read at indexes 0 to 83, 84 in all. The TextBox indexes are 0,
        ' 4, 5, 6, 8 and 9, the Line indexes are 12 and 73, and every other index is a Label.
        Me.txtHead = CType(Me.PageHeader.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.Label1 = CType(Me.PageHeader.Controls(1), DataDynamics.ActiveReports.Label)
        Me.Label3 = CType(Me.PageHeader.Controls(2), DataDynamics.ActiveReports.Label)
        Me.Label4 = CType(Me.PageHeader.Controls(3), DataDynamics.ActiveReports.Label)
        Me.txtPGMID = CType(Me.PageHeader.Controls(4), DataDynamics.ActiveReports.TextBox)
        Me.txtVer = CType(Me.PageHeader.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.txtSEQ = CType(Me.PageHeader.Controls(6), DataDynamics.ActiveReports.TextBox)
        Me.lblDATE = CType(Me.PageHeader.Controls(7), DataDynamics.ActiveReports.Label)
        Me.txtPage = CType(Me.PageHeader.Controls(8), DataDynamics.ActiveReports.TextBox)
        Me.txtTotalPage = CType(Me.PageHeader.Controls(9), DataDynamics.ActiveReports.TextBox)
        Me.Label5 = CType(Me.PageHeader.Controls(10), DataDynamics.ActiveReports.Label)
        Me.Label6 = CType(Me.PageHeader.Controls(11), DataDynamics.ActiveReports.Label)
        Me.Line1 = CType(Me.PageHeader.Controls(12), DataDynamics.ActiveReports.Line)
        Me.lblH0 = CType(Me.PageHeader.Controls(13), DataDynamics.ActiveReports.Label)
        Me.lblH1 = CType(Me.PageHeader.Controls(14), DataDynamics.ActiveReports.Label)
        Me.lblH2 = CType(Me.PageHeader.Controls(15), DataDynamics.ActiveReports.Label)
        Me.lblH3 = CType(Me.PageHeader.Controls(16), DataDynamics.ActiveReports.Label)
        Me.lblH4 = CType(Me.PageHeader.Controls(17), DataDynamics.ActiveReports.Label)
        Me.lblH5 = CType(Me.PageHeader.Controls(18), DataDynamics.ActiveReports.Label)
        Me.lblH6 = CType(Me.PageHeader.Controls(19), DataDynamics.ActiveReports.Label)
        Me.lblH8 = CType(Me.PageHeader.Controls(20), DataDynamics.ActiveReports.Label)
        Me.lblH9 = CType(Me.PageHeader.Controls(21), DataDynamics.ActiveReports.Label)
        Me.lblH10 = CType(Me.PageHeader.Controls(22), DataDynamics.ActiveReports.Label)
        Me.lblH12 = CType(Me.PageHeader.Controls(23), DataDynamics.ActiveReports.Label)
        Me.lblH13 = CType(Me.PageHeader.Controls(24), DataDynamics.ActiveReports.Label)
        Me.lblH11 = CType(Me.PageHeader.Controls(25), DataDynamics.ActiveReports.Label)
        Me.lblH14 = CType(Me.PageHeader.Controls(26), DataDynamics.ActiveReports.Label)
        Me.lblH15 = CType(Me.PageHeader.Controls(27), DataDynamics.ActiveReports.Label)
        Me.lblH16 = CType(Me.PageHeader.Controls(28), DataDynamics.ActiveReports.Label)
        Me.lblH17 = CType(Me.PageHeader.Controls(29), DataDynamics.ActiveReports.Label)
        Me.lblH18 = CType(Me.PageHeader.Controls(30), DataDynamics.ActiveReports.Label)
        Me.lblH19 = CType(Me.PageHeader.Controls(31), DataDynamics.ActiveReports.Label)
        Me.lblH20 = CType(Me.PageHeader.Controls(32), DataDynamics.ActiveReports.Label)
        Me.lbl1 = CType(Me.PageHeader.Controls(33), DataDynamics.ActiveReports.Label)
        Me.lbl2 = CType(Me.PageHeader.Controls(34), DataDynamics.ActiveReports.Label)
        Me.lbl3 = CType(Me.PageHeader.Controls(35), DataDynamics.ActiveReports.Label)
        Me.lbl4 = CType(Me.PageHeader.Controls(36), DataDynamics.ActiveReports.Label)
        Me.lbl5 = CType(Me.PageHeader.Controls(37), DataDynamics.ActiveReports.Label)
        Me.lbl6 = CType(Me.PageHeader.Controls(38), DataDynamics.ActiveReports.Label)
        ' The Kara, From and To controls are all cast as Label. Turning one of them into a TextBox
        ' in the layout makes its cast throw InvalidCastException during New.
        Me.lbl1Kara = CType(Me.PageHeader.Controls(39), DataDynamics.ActiveReports.Label)
        Me.lbl2Kara = CType(Me.PageHeader.Controls(40), DataDynamics.ActiveReports.Label)
        Me.lbl4Kara = CType(Me.PageHeader.Controls(41), DataDynamics.ActiveReports.Label)
        Me.lbl3Kara = CType(Me.PageHeader.Controls(42), DataDynamics.ActiveReports.Label)
        Me.lbl1From = CType(Me.PageHeader.Controls(43), DataDynamics.ActiveReports.Label)
        Me.lbl1To = CType(Me.PageHeader.Controls(44), DataDynamics.ActiveReports.Label)
        Me.lbl2From = CType(Me.PageHeader.Controls(45), DataDynamics.ActiveReports.Label)
        Me.lbl2To = CType(Me.PageHeader.Controls(46), DataDynamics.ActiveReports.Label)
        Me.lbl3From = CType(Me.PageHeader.Controls(47), DataDynamics.ActiveReports.Label)
        Me.lbl4From = CType(Me.PageHeader.Controls(48), DataDynamics.ActiveReports.Label)
        Me.lbl3To = CType(Me.PageHeader.Controls(49), DataDynamics.ActiveReports.Label)
        Me.lbl4To = CType(Me.PageHeader.Controls(50), DataDynamics.ActiveReports.Label)
        Me.lbl5Kara = CType(Me.PageHeader.Controls(51), DataDynamics.ActiveReports.Label)
        Me.lbl6Kara = CType(Me.PageHeader.Controls(52), DataDynamics.ActiveReports.Label)
        Me.lbl5From = CType(Me.PageHeader.Controls(53), DataDynamics.ActiveReports.Label)
        Me.lbl6From = CType(Me.PageHeader.Controls(54), DataDynamics.ActiveReports.Label)
        Me.lbl5To = CType(Me.PageHeader.Controls(55), DataDynamics.ActiveReports.Label)
        Me.lbl6To = CType(Me.PageHeader.Controls(56), DataDynamics.ActiveReports.Label)
        Me.lbl7 = CType(Me.PageHeader.Controls(57), DataDynamics.ActiveReports.Label)
        Me.lbl8 = CType(Me.PageHeader.Controls(58), DataDynamics.ActiveReports.Label)
        Me.lbl7Kara = CType(Me.PageHeader.Controls(59), DataDynamics.ActiveReports.Label)
        Me.lbl8Kara = CType(Me.PageHeader.Controls(60), DataDynamics.ActiveReports.Label)
        Me.lbl7From = CType(Me.PageHeader.Controls(61), DataDynamics.ActiveReports.Label)
        Me.lbl8From = CType(Me.PageHeader.Controls(62), DataDynamics.ActiveReports.Label)
        Me.lbl7To = CType(Me.PageHeader.Controls(63), DataDynamics.ActiveReports.Label)
        Me.lbl8To = CType(Me.PageHeader.Controls(64), DataDynamics.ActiveReports.Label)
        Me.lbl9 = CType(Me.PageHeader.Controls(65), DataDynamics.ActiveReports.Label)
        Me.lbl10 = CType(Me.PageHeader.Controls(66), DataDynamics.ActiveReports.Label)
        Me.lbl9Kara = CType(Me.PageHeader.Controls(67), DataDynamics.ActiveReports.Label)
        Me.lbl9From = CType(Me.PageHeader.Controls(68), DataDynamics.ActiveReports.Label)
        Me.lbl10From = CType(Me.PageHeader.Controls(69), DataDynamics.ActiveReports.Label)
        Me.lbl9To = CType(Me.PageHeader.Controls(70), DataDynamics.ActiveReports.Label)
        Me.lbl10To = CType(Me.PageHeader.Controls(71), DataDynamics.ActiveReports.Label)
        Me.lbl10Kara = CType(Me.PageHeader.Controls(72), DataDynamics.ActiveReports.Label)
        ' Cast as Line, so a Label or TextBox at index 73 throws here and the report object is
        ' never constructed.
        Me.LineHead = CType(Me.PageHeader.Controls(73), DataDynamics.ActiveReports.Line)
        Me.lbl12 = CType(Me.PageHeader.Controls(74), DataDynamics.ActiveReports.Label)
        Me.lbl11 = CType(Me.PageHeader.Controls(75), DataDynamics.ActiveReports.Label)
        Me.lbl13 = CType(Me.PageHeader.Controls(76), DataDynamics.ActiveReports.Label)
        Me.lblH22 = CType(Me.PageHeader.Controls(77), DataDynamics.ActiveReports.Label)
        Me.lblH23 = CType(Me.PageHeader.Controls(78), DataDynamics.ActiveReports.Label)
        Me.lblH24 = CType(Me.PageHeader.Controls(79), DataDynamics.ActiveReports.Label)
        Me.lblH25 = CType(Me.PageHeader.Controls(80), DataDynamics.ActiveReports.Label)
        Me.lblH7 = CType(Me.PageHeader.Controls(81), DataDynamics.ActiveReports.Label)
        Me.Label7 = CType(Me.PageHeader.Controls(82), DataDynamics.ActiveReports.Label)
        Me.lblH21 = CType(Me.PageHeader.Controls(83), DataDynamics.ActiveReports.Label)
        ' Only indexes 0 and 1 of GrpHTENPO are read, so controls added after them in that header
        ' need no change here.
        Me.lblTENPONM = CType(Me.GrpHTENPO.Controls(0), DataDynamics.ActiveReports.Label)
        Me.lblTENPOCD = CType(Me.GrpHTENPO.Controls(1), DataDynamics.ActiveReports.Label)
        ' All 16 GrpHDENP controls are Labels. A layout edit that inserts a control before index
        ' 15 silently moves later fields onto different labels, with no cast error to show it.
        Me.lblDDATE = CType(Me.GrpHDENP.Controls(0), DataDynamics.ActiveReports.Label)
        Me.lblOTIME = CType(Me.GrpHDENP.Controls(1), DataDynamics.ActiveReports.Label)
        Me.lblREGNO = CType(Me.GrpHDENP.Controls(2), DataDynamics.ActiveReports.Label)
        Me.lblDENP = CType(Me.GrpHDENP.Controls(3), DataDynamics.ActiveReports.Label)
        Me.lblSTAT_NM = CType(Me.GrpHDENP.Controls(4), DataDynamics.ActiveReports.Label)
        Me.lblKYAKU = CType(Me.GrpHDENP.Controls(5), DataDynamics.ActiveReports.Label)
        Me.lblOTANTO = CType(Me.GrpHDENP.Controls(6), DataDynamics.ActiveReports.Label)
        Me.lblKYAKU_NM = CType(Me.GrpHDENP.Controls(7), DataDynamics.ActiveReports.Label)
        Me.lblOTANTO_NM = CType(Me.GrpHDENP.Controls(8), DataDynamics.ActiveReports.Label)
        Me.lblTEL = CType(Me.GrpHDENP.Controls(9), DataDynamics.ActiveReports.Label)
        Me.lblBARCODE = CType(Me.GrpHDENP.Controls(10), DataDynamics.ActiveReports.Label)
        Me.lblRDATE = CType(Me.GrpHDENP.Controls(11), DataDynamics.ActiveReports.Label)
        Me.lblRETIME = CType(Me.GrpHDENP.Controls(12), DataDynamics.ActiveReports.Label)
        Me.lblRTENPO = CType(Me.GrpHDENP.Controls(13), DataDynamics.ActiveReports.Label)
        Me.lblRTENPO_NM = CType(Me.GrpHDENP.Controls(14), DataDynamics.ActiveReports.Label)
        Me.lblMEMO1 = CType(Me.GrpHDENP.Controls(15), DataDynamics.ActiveReports.Label)
        ' The Detail section has the same silent-shift risk: indexes 0 to 15 are all Labels, so a
        ' reorder changes which label each field refers to without any exception.
        Me.lblGYO = CType(Me.Detail.Controls(0), DataDynamics.ActiveReports.Label)
        Me.lblSIIRE = CType(Me.Detail.Controls(1), DataDynamics.ActiveReports.Label)
        Me.lblJAN = CType(Me.Detail.Controls(2), DataDynamics.ActiveReports.Label)
        Me.lblBUMON = CType(Me.Detail.Controls(3), DataDynamics.ActiveReports.Label)
        Me.lblNM = CType(Me.Detail.Controls(4), DataDynamics.ActiveReports.Label)
        Me.lblKOSU = CType(Me.Detail.Controls(5), DataDynamics.ActiveReports.Label)
        Me.lblTENPO = CType(Me.Detail.Controls(6), DataDynamics.ActiveReports.Label)
        Me.lblDKINS = CType(Me.Detail.Controls(7), DataDynamics.ActiveReports.Label)
        Me.lblUKINS = CType(Me.Detail.Controls(8), DataDynamics.ActiveReports.Label)
        Me.lblNEBKS = CType(Me.Detail.Controls(9), DataDynamics.ActiveReports.Label)
        Me.lblURKEIS = CType(Me.Detail.Controls(10), DataDynamics.ActiveReports.Label)
        Me.lblURKEI = CType(Me.Detail.Controls(11), DataDynamics.ActiveReports.Label)
        Me.lblDKEIS = CType(Me.Detail.Controls(12), DataDynamics.ActiveReports.Label)
        Me.lblDENP_KEY = CType(Me.Detail.Controls(13), DataDynamics.ActiveReports.Label)
        Me.lblEOSCD = CType(Me.Detail.Controls(14), DataDynamics.ActiveReports.Label)
        Me.lblErr = CType(Me.Detail.Controls(15), DataDynamics.ActiveReports.Label)
        ' GrpFDENP is the mixed section: TextBox at 0 to 19, 22 and 24; Label at 20, 23 and 26 to
        ' 29; Line at 21, 25 and 30. Most reorders here therefore fail at a cast.
        Me.lblSUM_T_KIN_10 = CType(Me.GrpFDENP.Controls(0), DataDynamics.ActiveReports.TextBox)
        Me.lblKAMOKUNM_10 = CType(Me.GrpFDENP.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.lblSUM_T_KIN_9 = CType(Me.GrpFDENP.Controls(2), DataDynamics.ActiveReports.TextBox)
        Me.lblKAMOKUNM_8 = CType(Me.GrpFDENP.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.lblSUM_T_KIN_8 = CType(Me.GrpFDENP.Controls(4), DataDynamics.ActiveReports.TextBox)
        Me.lblKAMOKUNM_9 = CType(Me.GrpFDENP.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.lblSUM_T_KIN_7 = CType(Me.GrpFDENP.Controls(6), DataDynamics.ActiveReports.TextBox)
        Me.lblKAMOKUNM_7 = CType(Me.GrpFDENP.Controls(7), DataDynamics.ActiveReports.TextBox)
        Me.lblSUM_T_KIN_6 = CType(Me.GrpFDENP.Controls(8), DataDynamics.ActiveReports.TextBox)
        Me.lblKAMOKUNM_6 = CType(Me.GrpFDENP.Controls(9), DataDynamics.ActiveReports.TextBox)
        Me.lblSUM_T_KIN_5 = CType(Me.GrpFDENP.Controls(10), DataDynamics.ActiveReports.TextBox)
        Me.lblKAMOKUNM_5 = CType(Me.GrpFDENP.Controls(11), DataDynamics.ActiveReports.TextBox)
        Me.lblSUM_T_KIN_4 = CType(Me.GrpFDENP.Controls(12), DataDynamics.ActiveReports.TextBox)
        Me.lblKAMOKUNM_4 = CType(Me.GrpFDENP.Controls(13), DataDynamics.ActiveReports.TextBox)
        Me.lblSUM_T_KIN_3 = CType(Me.GrpFDENP.Controls(14), DataDynamics.ActiveReports.TextBox)
        Me.lblKAMOKUNM_3 = CType(Me.GrpFDENP.Controls(15), DataDynamics.ActiveReports.TextBox)
        Me.lblSUM_T_KIN_2 = CType(Me.GrpFDENP.Controls(16), DataDynamics.ActiveReports.TextBox)
        Me.lblKAMOKUNM_2 = CType(Me.GrpFDENP.Controls(17), DataDynamics.ActiveReports.TextBox)
        Me.lblSUM_D_URKEIS = CType(Me.GrpFDENP.Controls(18), DataDynamics.ActiveReports.TextBox)
        Me.lblSUM_D_KOSU = CType(Me.GrpFDENP.Controls(19), DataDynamics.ActiveReports.TextBox)
        ' Label33 and Line at 20 and 21 separate the TextBoxes at 18 and 19 from the pair for 1 at
        ' 22 and 24.
        Me.Label33 = CType(Me.GrpFDENP.Controls(20), DataDynamics.ActiveReports.Label)
        Me.Line = CType(Me.GrpFDENP.Controls(21), DataDynamics.ActiveReports.Line)
        Me.lblSUM_T_KIN_1 = CType(Me.GrpFDENP.Controls(22), DataDynamics.ActiveReports.TextBox)
        Me.Label = CType(Me.GrpFDENP.Controls(23), DataDynamics.ActiveReports.Label)
        Me.lblKAMOKUNM_1 = CType(Me.GrpFDENP.Controls(24), DataDynamics.ActiveReports.TextBox)
        Me.Line3 = CType(Me.GrpFDENP.Controls(25), DataDynamics.ActiveReports.Line)
        Me.Label20 = CType(Me.GrpFDENP.Controls(26), DataDynamics.ActiveReports.Label)
        Me.lblRECIEVEDNM = CType(Me.GrpFDENP.Controls(27), DataDynamics.ActiveReports.Label)
        Me.lblRECEIVED = CType(Me.GrpFDENP.Controls(28), DataDynamics.ActiveReports.Label)
        Me.lblBALANCE = CType(Me.GrpFDENP.Controls(29), DataDynamics.ActiveReports.Label)
        ' Index 30 is the last GrpFDENP control read. A failed cast at any earlier index leaves
        ' the later fields unassigned, and the exception propagates out of New.
        Me.Line2 = CType(Me.GrpFDENP.Controls(30), DataDynamics.ActiveReports.Line)
    End Sub
End Class
