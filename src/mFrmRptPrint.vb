''' <summary>
''' Runs RptSY0763_Out over gDBTableM and, by gintPrintType, shows it in the viewer (1), prints it to
''' gstrPrinterNm or the default printer (2), or exports it to gobjCommDB.mstrCSV_Write_File_Name (3).
''' </summary>
Public Class mFrmRptPrint
    Inherits Form

    Public ReadOnly Viewer1 As New DataDynamics.ActiveReports.Viewer.Viewer With {.Dock = DockStyle.Fill}

    Public Sub New()
        Text = gstrPGMID & " " & gHeaderTitle
        ClientSize = New Size(1000, 700)
        StartPosition = FormStartPosition.CenterScreen
        Controls.Add(Viewer1)
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        Dim rpt As New RptSY0763_Out
        rpt.Run()
        ' Printed or exported, the window ends its ShowDialog by DialogResult: Mono drops Close() while
        ' another modal form (the range form, still active after a key press) is the active window.
        Select Case gintPrintType
            Case 1
                Viewer1.Document = rpt.Document
            Case 2
                If gstrPrinterNm <> "" Then rpt.Document.Printer.PrinterName = gstrPrinterNm
                rpt.Document.Print(False, False)
                DialogResult = DialogResult.OK
            Case 3
                Dim objPdf As New DataDynamics.ActiveReports.Export.Pdf.PdfExport
                objPdf.Export(rpt.Document, gobjCommDB.mstrCSV_Write_File_Name)
                DialogResult = DialogResult.OK
        End Select
    End Sub
End Class
