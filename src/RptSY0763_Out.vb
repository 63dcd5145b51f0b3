Imports clsCommDB = clsCommDB.clsCommDB

''' <summary>
''' Report that prints gDBTableM row by row. Each FetchData call hands over one row, and the layout
''' groups the rows into store and slip sections. The row count is read when the object is created,
''' so gDBTableM has to be filled before New is called.
''' </summary>
Public Class RptSY0763_Out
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
    Private i As Integer = 1
    Private mintGyo As Integer
    Private mintDataMax As Integer
    ''' <summary>
    ''' Read once from gDBTableM when the report object is built, not when data is fetched. Rows
    ''' added to the table after that are not printed.
    ''' </summary>
    Private mintDitailMax As Integer = gDBTableM.Rows.Count
    Private mintMaxPage As Integer
    Private mintPage As Integer
    Private mbln1LinePrint As Boolean
    Private mintSeq As Integer
    Private mintTenpo As Integer
    Private mintInitFlag As Integer
    Private mRow_M As DataRow

    ''' <summary>
    ''' Declared WithEvents so the Format handlers bound with Handles can fire. They stay Nothing
    ''' until InitializeReport assigns them, by name, from the Sections of the loaded layout.
    ''' </summary>
    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader = Nothing
    Private WithEvents GrpHTENPO As DataDynamics.ActiveReports.GroupHeader = Nothing
    Private WithEvents GrpHDENP As DataDynamics.ActiveReports.GroupHeader = Nothing
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail = Nothing
    Private WithEvents GrpFDENP As DataDynamics.ActiveReports.GroupFooter = Nothing
    Private WithEvents GrpFTENPO As DataDynamics.ActiveReports.GroupFooter = Nothing
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter = Nothing


    ''' <summary>
    ''' InitializeReport takes each control field from its section's Controls by position, not by
    ''' name. Reordering controls in the layout shifts which control a field points to. A Label
    ''' landing where a TextBox is expected makes the CType cast fail.
    ''' </summary>
    Private txtHead As DataDynamics.ActiveReports.TextBox
    Private Label1 As DataDynamics.ActiveReports.Label
    Private Label3 As DataDynamics.ActiveReports.Label
    Private Label4 As DataDynamics.ActiveReports.Label
    Private txtPGMID As DataDynamics.ActiveReports.TextBox
    Private txtVer As DataDynamics.ActiveReports.TextBox
    Private txtSEQ As DataDynamics.ActiveReports.TextBox
    Private lblDATE As DataDynamics.ActiveReports.Label
    Private txtPage As DataDynamics.ActiveReports.TextBox
    Private txtTotalPage As DataDynamics.ActiveReports.TextBox
    Private Label5 As DataDynamics.ActiveReports.Label
    Private Label6 As DataDynamics.ActiveReports.Label
    Private Line1 As DataDynamics.ActiveReports.Line
    Private lblH0 As DataDynamics.ActiveReports.Label
    Private lblH1 As DataDynamics.ActiveReports.Label
    Private lblH2 As DataDynamics.ActiveReports.Label
    Private lblH3 As DataDynamics.ActiveReports.Label
    Private lblH4 As DataDynamics.ActiveReports.Label
    Private lblH5 As DataDynamics.ActiveReports.Label
    Private lblH6 As DataDynamics.ActiveReports.Label
    Private lblH8 As DataDynamics.ActiveReports.Label
    Private lblH9 As DataDynamics.ActiveReports.Label
    Private lblH10 As DataDynamics.ActiveReports.Label
    Private lblH12 As DataDynamics.ActiveReports.Label
    Private lblH13 As DataDynamics.ActiveReports.Label
    Private lblH11 As DataDynamics.ActiveReports.Label
    Private lblH14 As DataDynamics.ActiveReports.Label
    Private lblH15 As DataDynamics.ActiveReports.Label
    Private lblH16 As DataDynamics.ActiveReports.Label
    Private lblH17 As DataDynamics.ActiveReports.Label
    Private lblH18 As DataDynamics.ActiveReports.Label
    Private lblH19 As DataDynamics.ActiveReports.Label
    Private lblH20 As DataDynamics.ActiveReports.Label
    Private lbl1 As DataDynamics.ActiveReports.Label
    Private lbl2 As DataDynamics.ActiveReports.Label
    Private lbl3 As DataDynamics.ActiveReports.Label
    Private lbl4 As DataDynamics.ActiveReports.Label
    Private lbl5 As DataDynamics.ActiveReports.Label
    Private lbl6 As DataDynamics.ActiveReports.Label
    Private lbl1Kara As DataDynamics.ActiveReports.Label
    Private lbl2Kara As DataDynamics.ActiveReports.Label
    Private lbl4Kara As DataDynamics.ActiveReports.Label
    Private lbl3Kara As DataDynamics.ActiveReports.Label
    Private lbl1From As DataDynamics.ActiveReports.Label
    Private lbl1To As DataDynamics.ActiveReports.Label
    Private lbl2From As DataDynamics.ActiveReports.Label
    Private lbl2To As DataDynamics.ActiveReports.Label
    Private lbl3From As DataDynamics.ActiveReports.Label
    Private lbl4From As DataDynamics.ActiveReports.Label
    Private lbl3To As DataDynamics.ActiveReports.Label
    Private lbl4To As DataDynamics.ActiveReports.Label
    Private lbl5Kara As DataDynamics.ActiveReports.Label
    Private lbl6Kara As DataDynamics.ActiveReports.Label
    Private lbl5From As DataDynamics.ActiveReports.Label
    Private lbl6From As DataDynamics.ActiveReports.Label
    Private lbl5To As DataDynamics.ActiveReports.Label
    Private lbl6To As DataDynamics.ActiveReports.Label
    Private lbl7 As DataDynamics.ActiveReports.Label
    Private lbl8 As DataDynamics.ActiveReports.Label
    Private lbl7Kara As DataDynamics.ActiveReports.Label
    Private lbl8Kara As DataDynamics.ActiveReports.Label
    Private lbl7From As DataDynamics.ActiveReports.Label
    Private lbl8From As DataDynamics.ActiveReports.Label
    Private lbl7To As DataDynamics.ActiveReports.Label
    Private lbl8To As DataDynamics.ActiveReports.Label
    Private lbl9 As DataDynamics.ActiveReports.Label
    Private lbl10 As DataDynamics.ActiveReports.Label
    Private lbl9Kara As DataDynamics.ActiveReports.Label
    Private lbl9From As DataDynamics.ActiveReports.Label
    Private lbl10From As DataDynamics.ActiveReports.Label
    Private lbl9To As DataDynamics.ActiveReports.Label
    Private lbl10To As DataDynamics.ActiveReports.Label
    Private lbl10Kara As DataDynamics.ActiveReports.Label
    Private LineHead As DataDynamics.ActiveReports.Line
    Private lbl12 As DataDynamics.ActiveReports.Label
    Private lbl11 As DataDynamics.ActiveReports.Label
    Private lbl13 As DataDynamics.ActiveReports.Label
    Private lblH22 As DataDynamics.ActiveReports.Label
    Private lblTENPONM As DataDynamics.ActiveReports.Label
    Private lblTENPOCD As DataDynamics.ActiveReports.Label
    Private lblH23 As DataDynamics.ActiveReports.Label
    Private lblH24 As DataDynamics.ActiveReports.Label
    Private lblH25 As DataDynamics.ActiveReports.Label
    Private lblH7 As DataDynamics.ActiveReports.Label
    Private Label7 As DataDynamics.ActiveReports.Label
    Private lblH21 As DataDynamics.ActiveReports.Label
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
    Private lblSUM_T_KIN_10 As DataDynamics.ActiveReports.TextBox
    Private lblKAMOKUNM_10 As DataDynamics.ActiveReports.TextBox
    Private lblSUM_T_KIN_9 As DataDynamics.ActiveReports.TextBox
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
    Private lblSUM_D_URKEIS As DataDynamics.ActiveReports.TextBox
    Private lblSUM_D_KOSU As DataDynamics.ActiveReports.TextBox
    Private Label33 As DataDynamics.ActiveReports.Label
    Private Line As DataDynamics.ActiveReports.Line
    Private lblSUM_T_KIN_1 As DataDynamics.ActiveReports.TextBox
    Private Label As DataDynamics.ActiveReports.Label
    Private lblKAMOKUNM_1 As DataDynamics.ActiveReports.TextBox
    Private Line3 As DataDynamics.ActiveReports.Line
    Private Label20 As DataDynamics.ActiveReports.Label
    Private lblRECIEVEDNM As DataDynamics.ActiveReports.Label
    Private lblRECEIVED As DataDynamics.ActiveReports.Label
    Private lblBALANCE As DataDynamics.ActiveReports.Label
    Private Line2 As DataDynamics.ActiveReports.Line

    Public Sub New()
        MyBase.New()
        ' The layout has to be loaded here, before any section or control field is touched. Every
        ' field above stays Nothing until InitializeReport has run.
        InitializeReport()
        mintGyo = 0
    End Sub
End Class
