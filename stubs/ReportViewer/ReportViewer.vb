' Plain stand-in for Microsoft's ReportViewer control (Microsoft.Reporting.WinForms), which no
' package registry serves here. It offers only what frmUserReport uses: ReportViewer (LocalReport,
' RefreshReport), LocalReport (DataSources, ReportEmbeddedResource, ReportPath) and ReportDataSource.
' RefreshReport reads the RDLC file and shows it as plain text: literal text boxes once, and for each
' row of the data source the fields that the text boxes name (=Fields!X.Value). A table row of the
' data region gives one line per data row; a row holding a rectangle of labels and values (a list)
' gives one block per data row, the blocks separated by a page break line.
Option Strict On
Imports System.Collections
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Drawing
Imports System.IO
Imports System.Linq
Imports System.Reflection
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports System.Xml.Linq

Namespace Microsoft.Reporting.WinForms

    ''' <summary>
    ''' Shows an RDLC report definition as plain monospaced text in a read-only TextBox instead of a
    ''' laid-out, paged report. RefreshReport loads the definition from ReportPath or else from an
    ''' embedded resource, then walks it. Each text box outside a data region is written once, and
    ''' each outermost data region is rendered against the data source named like its data set, or
    ''' the only data source. Data rows become aligned columns, and rows whose cells hold several
    ''' text boxes become label/value blocks split by a page-break line. Any exception shows as a
    ''' message in the text box rather than being raised.
    ''' </summary>
    Public Class ReportDataSource
        ''' <summary>
        ''' Only a parameterless constructor exists here, whereas the library's ReportDataSource
        ''' also offers constructors taking a name and a value.
        ''' </summary>
        Public Sub New()
        End Sub
        Public Property Name As String
        Public Property Value As Object
    End Class

    Public Class ReportDataSourceCollection
        Inherits System.Collections.ObjectModel.Collection(Of ReportDataSource)
    End Class

    Public Class LocalReport
        Private ReadOnly _dataSources As New ReportDataSourceCollection()
        Public ReadOnly Property DataSources As ReportDataSourceCollection
            Get
                Return _dataSources
            End Get
        End Property
        Public Property ReportEmbeddedResource As String
        Public Property ReportPath As String
    End Class

    Public Class ReportViewer
        Inherits UserControl

        Private ReadOnly _localReport As New LocalReport()
        Private ReadOnly _text As New TextBox()
        Private Const PageBreakLine As String = "---------------------------- page break ----------------------------"

        Public Sub New()
            _text.Multiline = True
            _text.ReadOnly = True
            _text.WordWrap = False
            _text.ScrollBars = ScrollBars.Both
            _text.Dock = DockStyle.Fill
            _text.TabStop = False
            _text.HideSelection = True
            _text.Font = New Font(FontFamily.GenericMonospace, 9.0F)
            Controls.Add(_text)
        End Sub

        Public ReadOnly Property LocalReport As LocalReport
            Get
                Return _localReport
            End Get
        End Property

        Public Sub RefreshReport()
            Try
                ' Newlines are normalised first so that a mix of CR LF and LF in the rendered text
                ' ends up as CR LF, which a multiline TextBox needs to break lines.
                _text.Text = Render().Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf)
                _text.Select(0, 0)
            Catch ex As Exception
                _text.Text = "The report could not be shown: " & ex.Message
            End Try
        End Sub

        ' Local names of the RDL elements that are data regions and their rows and cells.
        Private Shared ReadOnly RegionNames As String() = {"Tablix", "Table", "List", "Matrix"}
        Private Shared ReadOnly RowNames As String() = {"TablixRow", "TableRow"}
        Private Shared ReadOnly CellNames As String() = {"TablixCell", "TableCell"}
        Private Shared ReadOnly FieldRef As New Regex("^Fields!(\w+)\.Value$", RegexOptions.IgnoreCase)

        Private Function Render() As String
            Dim out As New StringBuilder()
            Dim doc As XDocument = LoadDefinition(out)
            If doc Is Nothing Then Return out.ToString()
            For Each el In doc.Root.Descendants()
                If Named(el, "Textbox") AndAlso RegionOf(el) Is Nothing Then
                    out.AppendLine(TextOf(el, Nothing, Nothing))
                ElseIf RegionNames.Contains(el.Name.LocalName) AndAlso RegionOf(el) Is Nothing Then
                    If out.Length > 0 Then out.AppendLine()
                    RenderRegion(doc, el, out)
                End If
            Next
            Return out.ToString()
        End Function

        Private Function LoadDefinition(out As StringBuilder) As XDocument
            Dim path As String = _localReport.ReportPath
            If Not String.IsNullOrEmpty(path) Then
                If File.Exists(path) Then Return XDocument.Load(path)
                out.AppendLine("(report file not found: " & path & ")")
            End If
            Dim name As String = _localReport.ReportEmbeddedResource
            If String.IsNullOrEmpty(name) Then
                out.AppendLine("A report definition has not been specified.")
                Return Nothing
            End If
            Dim asms As New List(Of Assembly)
            If Assembly.GetEntryAssembly() IsNot Nothing Then asms.Add(Assembly.GetEntryAssembly())
            asms.AddRange(AppDomain.CurrentDomain.GetAssemblies())
            For Each asm In asms
                If asm.IsDynamic Then Continue For
                Try
                    If asm.GetManifestResourceNames().Contains(name) Then
                        Using s As Stream = asm.GetManifestResourceStream(name)
                            Return XDocument.Load(s)
                        End Using
                    End If
                Catch ex As NotSupportedException
                End Try
            Next
            out.AppendLine("The embedded report was not found: " & name)
            Return Nothing
        End Function

        Private Shared Function Named(el As XElement, localName As String) As Boolean
            Return el.Name.LocalName = localName
        End Function

        ' The outermost data region that holds el, or Nothing.
        Private Shared Function RegionOf(el As XElement) As XElement
            Return el.Ancestors().LastOrDefault(Function(a) RegionNames.Contains(a.Name.LocalName))
        End Function

        Private Sub RenderRegion(doc As XDocument, region As XElement, out As StringBuilder)
            ' The data set the region names (or the report's first one) and its Field name -> DataField map.
            Dim dsName As String = region.Elements().Where(Function(e) Named(e, "DataSetName")).Select(Function(e) e.Value).FirstOrDefault()
            Dim dataSet As XElement = doc.Root.Descendants().FirstOrDefault(Function(e) Named(e, "DataSet") AndAlso
                (dsName Is Nothing OrElse String.Equals(CStr(e.Attribute("Name")), dsName, StringComparison.OrdinalIgnoreCase)))
            If dsName Is Nothing AndAlso dataSet IsNot Nothing Then dsName = CStr(dataSet.Attribute("Name"))
            Dim fields As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            If dataSet IsNot Nothing Then
                For Each f In dataSet.Descendants().Where(Function(e) Named(e, "Field"))
                    Dim df = f.Elements().FirstOrDefault(Function(e) Named(e, "DataField"))
                    fields(CStr(f.Attribute("Name"))) = If(df Is Nothing, CStr(f.Attribute("Name")), df.Value)
                Next
            End If
            Dim items As List(Of Object) = RowsOf(dsName)

            Dim rows = region.Descendants().Where(Function(e) RowNames.Contains(e.Name.LocalName)).ToList()
            If rows.Count = 0 Then rows.Add(region)
            Dim lines As New List(Of String())   ' table lines of this region, padded at the end
            Dim blocks As New StringBuilder()
            For Each row In rows
                Dim cells = row.Descendants().Where(Function(e) CellNames.Contains(e.Name.LocalName)).ToList()
                If cells.Count = 0 Then cells.Add(row)
                Dim boxes = cells.Select(Function(c) c.Descendants().Where(Function(e) Named(e, "Textbox")).ToList()).ToList()
                Dim isDetail = boxes.Any(Function(b) b.Any(Function(t) t.ToString().Contains("Fields!")))
                Dim isBlock = boxes.Any(Function(b) b.Count > 1)
                Dim rowItems As IEnumerable(Of Object) = If(isDetail, items, New List(Of Object) From {Nothing})
                Dim first = True
                For Each item In rowItems
                    If isBlock Then
                        If Not first Then blocks.AppendLine(PageBreakLine)
                        blocks.Append(Block(boxes.SelectMany(Function(b) b), item, fields))
                    Else
                        lines.Add(boxes.Select(Function(b) String.Join(" ", b.Select(Function(t) TextOf(t, item, fields)))).ToArray())
                    End If
                    first = False
                Next
            Next
            If lines.Count > 0 Then
                Dim widths(lines.Max(Function(l) l.Length) - 1) As Integer
                For Each l In lines
                    For i = 0 To l.Length - 1
                        widths(i) = Math.Max(widths(i), l(i).Length)
                    Next
                Next
                For Each l In lines
                    out.AppendLine(String.Join("  ", l.Select(Function(s, i) s.PadRight(widths(i)))).TrimEnd())
                Next
            End If
            out.Append(blocks.ToString())
        End Sub

        ' Labels (literal text boxes) each begin a line; the value text boxes after one follow it.
        Private Shared Function Block(boxes As IEnumerable(Of XElement), item As Object, fields As Dictionary(Of String, String)) As String
            Dim pairs As New List(Of String())
            For Each t In boxes
                Dim text = TextOf(t, item, fields)
                If Not t.ToString().Contains("Fields!") Then
                    pairs.Add({text, ""})
                ElseIf pairs.Count > 0 AndAlso pairs(pairs.Count - 1)(1) = "" Then
                    pairs(pairs.Count - 1)(1) = text
                Else
                    pairs.Add({"", text})
                End If
            Next
            Dim w = If(pairs.Count = 0, 0, pairs.Max(Function(p) p(0).Length))
            Dim sb As New StringBuilder()
            For Each p In pairs
                sb.AppendLine((p(0).PadRight(w) & "  " & p(1)).TrimEnd())
            Next
            Return sb.ToString()
        End Function

        ' The text of a text box: its Value elements (text runs) evaluated and joined.
        Private Shared Function TextOf(box As XElement, item As Object, fields As Dictionary(Of String, String)) As String
            Dim values = box.Descendants().Where(Function(e) Named(e, "Value") AndAlso
                (Named(e.Parent, "TextRun") OrElse Named(e.Parent, "Textbox")))
            Return String.Join(" ", values.Select(Function(v) Evaluate(v.Value, item, fields)))
        End Function

        ' Literal text as is; an expression "=a & b & ..." of string literals and Fields!X.Value.
        Private Shared Function Evaluate(expr As String, item As Object, fields As Dictionary(Of String, String)) As String
            ' Only string literals, Fields!X.Value and the & operator are understood, and any
            ' other part is copied as written, unlike the report engine, which evaluates full
            ' Visual Basic expressions.
            If Not expr.StartsWith("=") Then Return expr
            Dim sb As New StringBuilder()
            For Each part In Regex.Split(expr.Substring(1), "&(?=(?:[^""]*""[^""]*"")*[^""]*$)")
                part = part.Trim()
                Dim m = FieldRef.Match(part)
                If part.Length >= 2 AndAlso part.StartsWith("""") AndAlso part.EndsWith("""") Then
                    sb.Append(part.Substring(1, part.Length - 2).Replace("""""", """"))
                ElseIf m.Success Then
                    sb.Append(FieldValue(item, m.Groups(1).Value, fields))
                Else
                    sb.Append(part)
                End If
            Next
            Return sb.ToString()
        End Function

        Private Shared Function FieldValue(item As Object, field As String, fields As Dictionary(Of String, String)) As String
            If item Is Nothing Then Return ""
            Dim member As String = Nothing
            If fields Is Nothing OrElse Not fields.TryGetValue(field, member) Then member = field
            Dim prop As PropertyDescriptor = TypeDescriptor.GetProperties(item).Find(member, True)
            If prop Is Nothing Then Return "#Error"
            Return Convert.ToString(prop.GetValue(item))
        End Function

        ' The rows of the data source named like the data set (or the only data source).
        Private Function RowsOf(dsName As String) As List(Of Object)
            Dim src = _localReport.DataSources.FirstOrDefault(Function(d) String.Equals(d.Name, dsName, StringComparison.OrdinalIgnoreCase))
            If src Is Nothing AndAlso _localReport.DataSources.Count = 1 Then src = _localReport.DataSources(0)
            Dim value As Object = If(src Is Nothing, Nothing, src.Value)
            If TypeOf value Is IListSource Then value = DirectCast(value, IListSource).GetList()
            If value Is Nothing Then Return New List(Of Object)
            If TypeOf value Is IEnumerable AndAlso Not TypeOf value Is String Then
                Return DirectCast(value, IEnumerable).Cast(Of Object)().ToList()
            End If
            Return New List(Of Object) From {value}
        End Function
    End Class

End Namespace
