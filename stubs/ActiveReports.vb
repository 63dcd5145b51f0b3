' Stand-in for the ActiveReports report engine (DataDynamics.ActiveReports), which no registry serves: not a
' renderer. Run raises DataInitialize, then FetchData until EOF; it puts each field value into the controls
' bound to it, formats a group header when its DataField value changes (the footers before it with the
' previous row's values) and the Detail for each row, raising Format each time, and keeps the text of the
' visible controls of each formatted section as the document's lines (one line per Top, in Left order). The viewer shows those lines; the
' PDF export and the printer write them as plain text (the printer to <temp>/SY0763_PRINTER/<name>.txt).
Imports System.Xml

Namespace DataDynamics.ActiveReports

    Public Enum SummaryRunning
        None
        Group
        All
    End Enum

    Public Class Field
        Public Value As Object
    End Class

    Public Class FieldCollection
        Private ReadOnly mdic As New Dictionary(Of String, Field)(StringComparer.OrdinalIgnoreCase)

        Public Sub Add(ByVal name As String)
            mdic(name) = New Field
        End Sub

        Default Public ReadOnly Property Item(ByVal name As String) As Field
            Get
                Return mdic(name)
            End Get
        End Property

        Friend Function Snapshot() As Dictionary(Of String, Object)
            Dim dic As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
            For Each kv In mdic
                dic(kv.Key) = kv.Value.Value
            Next
            Return dic
        End Function
    End Class

    ''' <summary>A control of a section: Label, TextBox or Line.</summary>
    Public Class ARControl
        Public Name As String = ""
        Public Text As String = ""
        Public Visible As Boolean = True
        Public Left As Single
        Public Top As Single
        Public DataField As String = ""
    End Class

    Public Class Label
        Inherits ARControl
    End Class

    Public Class TextBox
        Inherits ARControl
        Public SummaryRunning As SummaryRunning = SummaryRunning.None
    End Class

    Public Class Line
        Inherits ARControl
    End Class

    Public Class Section
        Public Name As String = ""
        Public Height As Single
        Public Visible As Boolean = True
        Public BackColor As Color = Color.White
        Public DataField As String = ""
        Public ReadOnly Controls As New List(Of ARControl)
        Public ReadOnly Bookmarks As New List(Of String)
        Public Event Format As EventHandler

        Public Sub AddBookmark(ByVal text As String)
            Bookmarks.Add(text)
        End Sub

        Friend Sub RunFormat(ByVal values As Dictionary(Of String, Object), ByVal doc As Document.Document)
            For Each c In Controls
                If c.DataField <> "" AndAlso values.ContainsKey(c.DataField) Then
                    c.Text = If(values(c.DataField) Is Nothing, "", values(c.DataField).ToString)
                End If
            Next
            RaiseEvent Format(Me, EventArgs.Empty)
            If Not Visible Then Return
            For Each row In Controls.Where(Function(c) c.Visible AndAlso c.Text <> "").GroupBy(Function(c) c.Top).OrderBy(Function(g) g.Key)
                doc.Lines.Add(String.Join(" ", row.OrderBy(Function(c) c.Left).Select(Function(c) c.Text)))
            Next
        End Sub
    End Class

    Public Class PageHeader
        Inherits Section
    End Class
    Public Class GroupHeader
        Inherits Section
    End Class
    Public Class Detail
        Inherits Section
    End Class
    Public Class GroupFooter
        Inherits Section
    End Class
    Public Class PageFooter
        Inherits Section
    End Class

    Public Class ActiveReport
        Public Class FetchEventArgs
            Inherits EventArgs
            Public EOF As Boolean = True
        End Class
        Public Delegate Sub FetchEventHandler(ByVal sender As Object, ByVal eArgs As FetchEventArgs)

        Public Event DataInitialize As EventHandler
        Public Event FetchData As FetchEventHandler

        Public ReadOnly Fields As New FieldCollection
        Public ReadOnly Sections As New SectionCollection
        Public Document As New Document.Document

        ''' <summary>Reads the layout: Section elements (Type, Name, DataField, Height) holding Control
        ''' elements (Type, Name, Text, DataField, Left, Top, Visible), in their order.</summary>
        Public Sub LoadLayout(ByVal type As Type, ByVal resourceName As String)
            Dim xdoc As New XmlDocument
            Using s = type.Assembly.GetManifestResourceStream(resourceName)
                xdoc.Load(s)
            End Using
            For Each xs As XmlElement In xdoc.DocumentElement.SelectNodes("Section")
                Dim sec As Section = CType(fncCreate(xs), Section)
                sec.Name = xs.GetAttribute("Name")
                sec.DataField = xs.GetAttribute("DataField")
                If xs.HasAttribute("Height") Then sec.Height = CSng(Val(xs.GetAttribute("Height")))
                For Each xc As XmlElement In xs.SelectNodes("Control")
                    Dim c As ARControl = CType(fncCreate(xc), ARControl)
                    c.Name = xc.GetAttribute("Name")
                    c.Text = xc.GetAttribute("Text")
                    c.DataField = xc.GetAttribute("DataField")
                    c.Left = CSng(Val(xc.GetAttribute("Left")))
                    c.Top = CSng(Val(xc.GetAttribute("Top")))
                    c.Visible = xc.GetAttribute("Visible") <> "False"
                    sec.Controls.Add(c)
                Next
                Sections.Add(sec)
            Next
        End Sub

        ''' <summary>A new section or control of the element's Type.</summary>
        Private Shared Function fncCreate(ByVal x As XmlElement) As Object
            Return Activator.CreateInstance(GetType(Section).Assembly.GetType("DataDynamics.ActiveReports." & x.GetAttribute("Type")))
        End Function

        Public Sub Run()
            Document = New Document.Document
            RaiseEvent DataInitialize(Me, EventArgs.Empty)
            Dim headers = Sections.OfType(Of GroupHeader)().ToList()
            Dim footers = Sections.OfType(Of GroupFooter)().ToList()
            Dim values = Fields.Snapshot()
            For Each s In Sections.OfType(Of PageHeader)()
                s.RunFormat(values, Document)
            Next
            Dim prev As Dictionary(Of String, Object) = Nothing
            Do
                Dim e As New FetchEventArgs
                RaiseEvent FetchData(Me, e)
                If e.EOF Then Exit Do
                values = Fields.Snapshot()
                Dim level = 0
                If prev IsNot Nothing Then
                    level = headers.Count
                    For k = headers.Count - 1 To 0 Step -1
                        If Not Object.Equals(values(headers(k).DataField), prev(headers(k).DataField)) Then level = k
                    Next
                    For k = footers.Count - 1 To level Step -1
                        footers(k).RunFormat(prev, Document)
                    Next
                End If
                For k = level To headers.Count - 1
                    headers(k).RunFormat(values, Document)
                Next
                For Each s In Sections.OfType(Of Detail)()
                    s.RunFormat(values, Document)
                Next
                prev = values
            Loop
            If prev IsNot Nothing Then
                For k = footers.Count - 1 To 0 Step -1
                    footers(k).RunFormat(prev, Document)
                Next
            End If
            For Each s In Sections.OfType(Of PageFooter)()
                s.RunFormat(Fields.Snapshot(), Document)
            Next
        End Sub
    End Class

    Public Class SectionCollection
        Inherits List(Of Section)

        Default Public Overloads ReadOnly Property Item(ByVal name As String) As Section
            Get
                Return Find(Function(s) s.Name = name)
            End Get
        End Property
    End Class

End Namespace

Namespace DataDynamics.ActiveReports.Document

    Public Class Printer
        Public PrinterName As String = ""
    End Class

    ''' <summary>The document of a run: the lines of text of the formatted sections.</summary>
    Public Class Document
        Public ReadOnly Lines As New List(Of String)
        Public ReadOnly Printer As New Printer

        ''' <summary>The printer stand-in: writes the lines to &lt;temp&gt;/SY0763_PRINTER/&lt;name or "default"&gt;.txt.</summary>
        Public Function Print(ByVal showPrintDialog As Boolean, ByVal showPrintProgressDialog As Boolean) As Boolean
            Dim strDir = Path.Combine(Path.GetTempPath(), "SY0763_PRINTER")
            Directory.CreateDirectory(strDir)
            File.WriteAllLines(Path.Combine(strDir, If(Printer.PrinterName = "", "default", Printer.PrinterName) & ".txt"), Lines)
            Return True
        End Function
    End Class

End Namespace

Namespace DataDynamics.ActiveReports.Viewer

    ''' <summary>Shows the lines of a document.</summary>
    Public Class Viewer
        Inherits System.Windows.Forms.TextBox

        Private mdoc As DataDynamics.ActiveReports.Document.Document

        Public Sub New()
            Multiline = True
            [ReadOnly] = True
            ScrollBars = System.Windows.Forms.ScrollBars.Both
            WordWrap = False
        End Sub

        Public Property Document As DataDynamics.ActiveReports.Document.Document
            Get
                Return mdoc
            End Get
            Set(ByVal value As DataDynamics.ActiveReports.Document.Document)
                mdoc = value
                Text = String.Join(vbCrLf, value.Lines)
            End Set
        End Property
    End Class

End Namespace

Namespace DataDynamics.ActiveReports.Export.Pdf

    ''' <summary>Writes the lines of a document to the file (plain text: the renderer is not rebuilt).</summary>
    Public Class PdfExport
        Public Sub Export(ByVal document As DataDynamics.ActiveReports.Document.Document, ByVal filePath As String)
            File.WriteAllLines(filePath, document.Lines)
        End Sub
    End Class

End Namespace
