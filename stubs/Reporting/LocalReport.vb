' Stand-in for Microsoft.Reporting.WinForms.LocalReport, the RDLC report processor and renderer
' (not available here). It reads the report's data sets and their fields from the .rdlc file and
' renders the parameters and the bound rows as plain text: a text-only PDF for "PDF", the text
' itself for any other format.
Imports System.IO
Imports System.Xml.Linq

Namespace Microsoft.Reporting.WinForms

    Public Class LocalReport

        Private ReadOnly mParameters As New List(Of ReportParameter)

        Public Property ReportPath As String
        Public ReadOnly Property DataSources As New System.Collections.ObjectModel.Collection(Of ReportDataSource)

        Public Sub SetParameters(parameters As IEnumerable(Of ReportParameter))
            For Each p In parameters
                mParameters.RemoveAll(Function(q) q.Name = p.Name)
                mParameters.Add(p)
            Next
        End Sub

        ' The real Refresh only marks the report for processing again; Render and the viewer read
        ' the file and the data sources afresh each time.
        Public Sub Refresh()
        End Sub

        Friend ReadOnly Property ParameterLines As IEnumerable(Of String)
            Get
                Return mParameters.Select(Function(p) p.Name & ": " & p.Value)
            End Get
        End Property

        ' The report's data sets (name, fields) once the definition is found and each has a source.
        Friend Function Check() As XElement()
            If Not File.Exists(ReportPath) Then
                Throw New LocalProcessingException("An error occurred during local report processing.",
                    New FileNotFoundException("The report definition for report '" & Path.GetFileNameWithoutExtension(ReportPath) & "' has not been specified", ReportPath))
            End If
            Dim xd As XDocument
            Using s = File.OpenRead(ReportPath)
                xd = XDocument.Load(s)
            End Using
            Dim dataSets = xd.Descendants(xd.Root.Name.Namespace + "DataSet").ToArray
            For Each d In dataSets
                If Not DataSources.Any(Function(ds) ds.Name = d.@Name) Then
                    Throw New LocalProcessingException("An error occurred during local report processing.",
                        New InvalidOperationException("A data source instance has not been supplied for the data source '" & d.@Name & "'."))
                End If
            Next
            Return dataSets
        End Function

        Public Function Render(format As String, deviceInfo As String, ByRef mimeType As String, ByRef encoding As String,
                               ByRef fileNameExtension As String, ByRef streams As String(), ByRef warnings As Warning()) As Byte()
            Dim lines As New List(Of String) From {Path.GetFileNameWithoutExtension(ReportPath)}
            lines.AddRange(ParameterLines)
            For Each d In Check()
                Dim ns = d.Name.Namespace
                Dim fields = d.Descendants(ns + "Field").Select(Function(f) f.Element(ns + "DataField").Value).ToArray
                Dim dt As DataTable = DataSources.First(Function(ds) ds.Name = d.@Name).Value
                lines.Add("")
                lines.Add(d.@Name)
                lines.Add(String.Join(" | ", fields))
                For Each r As DataRow In dt.Rows
                    ' A field the table lacks shows as #Error, as the real renderer shows it.
                    lines.Add(String.Join(" | ", fields.Select(Function(f) If(dt.Columns.Contains(f), Convert.ToString(r(f)), "#Error"))))
                Next
            Next
            streams = New String() {}
            warnings = New Warning() {}
            encoding = Nothing
            If format.ToUpperInvariant = "PDF" Then
                mimeType = "application/pdf"
                fileNameExtension = "pdf"
                Dim di = XElement.Parse(deviceInfo)
                Return TextPdf(lines, CInt(Val(di.<PageWidth>.Value) * 72), CInt(Val(di.<PageHeight>.Value) * 72))
            End If
            mimeType = "text/plain"
            fileNameExtension = "txt"
            Return Text.Encoding.UTF8.GetBytes(String.Join(vbCrLf, lines))
        End Function

    End Class

End Namespace
