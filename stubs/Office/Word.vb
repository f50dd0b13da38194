' Stand-in for Microsoft Word: documents hold the text typed into them or read from a file; a
' .docx is written and read with DocumentFormat.OpenXml, any other name as plain text; PDF export
' and printing write a plain PDF of the text (printouts in the print folder, under the printer's name).
Imports System.IO
Imports System.Runtime.InteropServices
Imports DocumentFormat.OpenXml.Packaging
Imports W = DocumentFormat.OpenXml.Wordprocessing

Namespace Microsoft.Office.Interop.Word

    Public Enum WdAlertLevel
        wdAlertsAll = -1
        wdAlertsNone = 0
    End Enum

    Public Enum WdExportFormat
        wdExportFormatPDF = 17
    End Enum

    Public Enum WdOrientation
        wdOrientLandscape = 1
    End Enum

    Public Enum WdParagraphAlignment
        wdAlignParagraphLeft = 0
    End Enum

    Public Class _Application
        Public Visible, DisplayAlerts As Object, ActivePrinter As String = "Default Printer"
        Public ReadOnly Documents As Documents, Selection As Selection, WordBasic As WordBasic

        Public Sub New()
            Documents = New Documents With {.App = Me}
            Selection = New Selection With {.App = Me}
            WordBasic = New WordBasic With {.App = Me}
        End Sub

        Public ReadOnly Property Application As _Application
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property ActiveDocument As Document
            Get
                If Documents.List.Count = 0 Then Throw New COMException("This command is not available because no document is open.")
                Return Documents.List.Last()
            End Get
        End Property

        Public Function CentimetersToPoints(Centimeters As Single) As Single
            Return Centimeters * 72 / 2.54F
        End Function

        Public Sub Activate()
        End Sub

        ''' <summary>
        ''' SaveChanges is ignored: open documents are dropped unsaved, where Word would save them
        ''' or prompt as SaveChanges asks.
        ''' </summary>
        Public Sub Quit(Optional SaveChanges As Object = Nothing)
            Documents.List.Clear()
        End Sub
    End Class

    <ProgId("Word.Application")>
    Public Class Application
        Inherits _Application
    End Class

    ' WordBasic.FilePrintSetup picks the printer for this session.
    Public Class WordBasic
        Friend App As _Application
        Public Sub FilePrintSetup(Optional Printer As Object = Nothing, Optional DoNotSetAsSysDefault As Object = Nothing)
            App.ActivePrinter = CStr(Printer)
        End Sub
    End Class

    Public Class Documents
        Friend App As _Application, List As New List(Of Document)

        Public Function Add(Optional Template As Object = Nothing, Optional NewTemplate As Object = Nothing, Optional DocumentType As Object = Nothing, Optional Visible As Object = Nothing) As Document
            Dim d As New Document With {.App = App, .Name = "Document" & List.Count + 1}
            List.Add(d)
            Return d
        End Function

        Public Function Open(FileName As Object) As Document
            Dim f = Path.GetFullPath(CStr(FileName)), d As New Document With {.App = App, .Name = FileNameOf(f), .FullName = f}
            If f.ToLower().EndsWith(".docx") Then
                Using doc = WordprocessingDocument.Open(f, False)
                    d.Text.Append(String.Join(vbCr, doc.MainDocumentPart.Document.Body.Elements(Of W.Paragraph)().Select(Function(p) p.InnerText)))
                End Using
            Else
                d.Text.Append(File.ReadAllText(f).Replace(vbCrLf, vbCr).Replace(vbLf, vbCr))
            End If
            List.Add(d)
            Return d
        End Function
    End Class

    Public Class Document
        Friend App As _Application, FullName As String, Text As New Text.StringBuilder
        Public Name As String
        Public ReadOnly PageSetup As New PageSetup

        Friend ReadOnly Property Lines As String()
            Get
                Return Text.ToString().Split(ChrW(13))
            End Get
        End Property

        ''' <summary>
        ''' FileFormat is ignored; the file's extension alone decides between .docx and plain text.
        ''' </summary>
        Public Sub SaveAs(FileName As Object, Optional FileFormat As Object = Nothing)
            FullName = Path.GetFullPath(CStr(FileName))
            Name = FileNameOf(FullName)
            Save()
        End Sub

        Public Sub Save()
            ' A document never saved is written as its Name plus .docx in the working folder,
            ' where Word would open a Save As dialog.
            If FullName Is Nothing Then FullName = Path.GetFullPath(Name & ".docx")
            If FullName.ToLower().EndsWith(".docx") Then
                Using doc = WordprocessingDocument.Create(FullName, DocumentFormat.OpenXml.WordprocessingDocumentType.Document)
                    doc.AddMainDocumentPart().Document = New W.Document(New W.Body(Lines.Select(Function(l) New W.Paragraph(New W.Run(New W.Text(l) With {.Space = DocumentFormat.OpenXml.SpaceProcessingModeValues.Preserve})))))
                End Using
            Else
                File.WriteAllText(FullName, Text.ToString().Replace(vbCr, vbCrLf))
            End If
        End Sub

        Public Sub Close(Optional SaveChanges As Object = Nothing)
            If CBool(Arg(SaveChanges, False)) Then Save()
            App.Documents.List.Remove(Me)
        End Sub

        Public Sub PrintOut(Optional Copies As Object = Nothing)
            PrintCopies(App.ActivePrinter, Name, Lines, Copies)
        End Sub

        ''' <summary>
        ''' ExportFormat is ignored: the output is always a text-only PDF, even where Word would
        ''' write XPS.
        ''' </summary>
        Public Sub ExportAsFixedFormat(OutputFileName As String, ExportFormat As WdExportFormat)
            WritePdf(OutputFileName, Lines)
        End Sub
    End Class

    ' Typing goes to the end of the active document.
    Public Class Selection
        Friend App As _Application
        Public ReadOnly Font As New Font, ParagraphFormat As New ParagraphFormat

        Public Sub TypeText(Text As String)
            App.ActiveDocument.Text.Append(Text.Replace(vbCrLf, vbCr).Replace(vbLf, vbCr))
        End Sub

        Public Sub TypeParagraph()
            App.ActiveDocument.Text.Append(vbCr)
        End Sub
    End Class

    Public Class Font
        Public Name As Object = "Calibri", Size As Object = 11
    End Class

    Public Class ParagraphFormat
        Public LineSpacing, Alignment As Object
    End Class

    Public Class PageSetup
        ''' <summary>
        ''' These settings are only stored; no output uses them, unlike Word's page layout.
        ''' </summary>
        Public HeaderDistance, FooterDistance, TopMargin, BottomMargin, LeftMargin, RightMargin, PageHeight, PageWidth, Orientation As Object
    End Class

End Namespace
