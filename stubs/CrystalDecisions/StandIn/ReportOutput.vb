' Stand-in helper shared by the report-engine stand-ins (Crystal Reports, ActiveReports, ReportViewer):
' it is no part of those libraries. It holds what the code handed a report (its title, its parameter
' values and the rows of its data) and writes it as plain text, as HTML, or as a minimal text PDF
' (pages of text lines in the built-in Helvetica font). No layout is done.
Imports System.ComponentModel
Imports System.Globalization
Imports System.Text

Namespace StandIn

    ''' <summary>One table of rows shown by a stand-in report.</summary>
    Friend Class ReportTable
        Public Caption As String
        Public ReadOnly Columns As New List(Of String)
        Public ReadOnly Rows As New List(Of String())

        Public Sub New(ByVal caption As String)
            Me.Caption = caption
        End Sub

        Public Shared Function FormatValue(ByVal value As Object) As String
            If value Is Nothing OrElse value Is DBNull.Value Then Return ""
            If TypeOf value Is Byte() Then Return "(" & CType(value, Byte()).Length & " bytes)"
            Return Convert.ToString(value, CultureInfo.CurrentCulture)
        End Function

        ''' <summary>Reads the rows of a DataTable, DataView, IDataReader, IListSource or list of objects.</summary>
        Public Shared Function FromData(ByVal caption As String, ByVal data As Object) As ReportTable
            Dim t As New ReportTable(caption)
            For Each r As Object() In ReadRows(data, Nothing, t.Columns)
                t.Rows.Add(Array.ConvertAll(r, AddressOf FormatValue))
            Next
            Return t
        End Function

        ''' <summary>The raw rows of a data source (a DataSet's table named by dataMember, or its first),
        ''' with its column names added to columns.</summary>
        Public Shared Function ReadRows(ByVal data As Object, ByVal dataMember As String, ByVal columns As List(Of String)) As List(Of Object())
            Dim rows As New List(Of Object())
            If data Is Nothing Then Return rows
            If TypeOf data Is DataSet Then
                Dim ds As DataSet = CType(data, DataSet)
                If Not String.IsNullOrEmpty(dataMember) AndAlso ds.Tables.Contains(dataMember) Then
                    data = ds.Tables(dataMember)
                ElseIf ds.Tables.Count > 0 Then
                    data = ds.Tables(0)
                Else
                    Return rows
                End If
            End If
            If TypeOf data Is DataTable Then
                Dim dt As DataTable = CType(data, DataTable)
                For Each c As DataColumn In dt.Columns
                    columns.Add(c.ColumnName)
                Next
                For Each r As DataRow In dt.Rows
                    If r.RowState = DataRowState.Deleted Then Continue For
                    rows.Add(r.ItemArray)
                Next
                Return rows
            End If
            If TypeOf data Is IDataReader Then
                Dim rd As IDataReader = CType(data, IDataReader)
                For i As Integer = 0 To rd.FieldCount - 1
                    columns.Add(rd.GetName(i))
                Next
                While rd.Read()
                    Dim vals(rd.FieldCount - 1) As Object
                    rd.GetValues(vals)
                    rows.Add(vals)
                End While
                Return rows
            End If
            If TypeOf data Is IListSource Then data = CType(data, IListSource).GetList()
            If TypeOf data Is IEnumerable AndAlso Not TypeOf data Is String Then
                Dim props As PropertyDescriptorCollection = Nothing
                If TypeOf data Is ITypedList Then props = CType(data, ITypedList).GetItemProperties(Nothing)
                Dim named As Boolean = False
                For Each item As Object In CType(data, IEnumerable)
                    If props Is Nothing Then props = TypeDescriptor.GetProperties(item)
                    If Not named Then
                        For Each p As PropertyDescriptor In props
                            columns.Add(p.Name)
                        Next
                        named = True
                    End If
                    Dim vals(props.Count - 1) As Object
                    For i As Integer = 0 To props.Count - 1
                        vals(i) = props(i).GetValue(item)
                    Next
                    rows.Add(vals)
                Next
                If Not named AndAlso props IsNot Nothing Then
                    For Each p As PropertyDescriptor In props
                        columns.Add(p.Name)
                    Next
                End If
                Return rows
            End If
            columns.Add("Value")
            rows.Add(New Object() {data})
            Return rows
        End Function
    End Class

    ''' <summary>What a stand-in report shows: title, parameters, tables of rows and notes.</summary>
    Friend Class ReportContent
        Public Title As String
        Public Landscape As Boolean
        Public ReadOnly Parameters As New List(Of KeyValuePair(Of String, String))
        Public ReadOnly Tables As New List(Of ReportTable)
        Public ReadOnly Notes As New List(Of String)

        Public Sub New(ByVal title As String)
            Me.Title = title
        End Sub

        Public Sub AddParameter(ByVal name As String, ByVal value As Object)
            Parameters.Add(New KeyValuePair(Of String, String)(name, ValueText(value)))
        End Sub

        Public Shared Function ValueText(ByVal value As Object) As String
            If TypeOf value Is IEnumerable AndAlso Not TypeOf value Is String Then
                Dim parts As New List(Of String)
                For Each v As Object In CType(value, IEnumerable)
                    parts.Add(ReportTable.FormatValue(v))
                Next
                Return String.Join(", ", parts.ToArray())
            End If
            Return ReportTable.FormatValue(value)
        End Function

        Public Function ToLines() As List(Of String)
            Dim lines As New List(Of String)
            lines.Add(If(Title, ""))
            lines.Add("")
            If Parameters.Count > 0 Then
                lines.Add("Parameters:")
                For Each p As KeyValuePair(Of String, String) In Parameters
                    lines.Add("  " & p.Key & " = " & p.Value)
                Next
                lines.Add("")
            End If
            For Each t As ReportTable In Tables
                lines.Add(t.Caption & " (" & t.Rows.Count & " rows)")
                If t.Columns.Count > 0 Then lines.Add(String.Join(" | ", t.Columns.ToArray()))
                For Each r As String() In t.Rows
                    lines.Add(String.Join(" | ", r))
                Next
                lines.Add("")
            Next
            lines.AddRange(Notes)
            Return lines
        End Function

        Public Function ToText() As String
            Return String.Join(Environment.NewLine, ToLines().ToArray())
        End Function

        Public Sub WriteText(ByVal output As Stream)
            Dim b As Byte() = Encoding.UTF8.GetBytes(ToText())
            output.Write(b, 0, b.Length)
        End Sub

        Public Function ToHtml() As String
            Dim h As New StringBuilder
            h.Append("<html><head><meta charset=""utf-8""><title>").Append(Enc(Title)).Append("</title></head><body>")
            h.Append("<h1>").Append(Enc(Title)).Append("</h1>")
            If Parameters.Count > 0 Then
                h.Append("<table class=""parameters"">")
                For Each p As KeyValuePair(Of String, String) In Parameters
                    h.Append("<tr><th>").Append(Enc(p.Key)).Append("</th><td>").Append(Enc(p.Value)).Append("</td></tr>")
                Next
                h.Append("</table>")
            End If
            For Each t As ReportTable In Tables
                h.Append("<h2>").Append(Enc(t.Caption)).Append("</h2><table border=""1""><tr>")
                For Each c As String In t.Columns
                    h.Append("<th>").Append(Enc(c)).Append("</th>")
                Next
                h.Append("</tr>")
                For Each r As String() In t.Rows
                    h.Append("<tr>")
                    For Each v As String In r
                        h.Append("<td>").Append(Enc(v)).Append("</td>")
                    Next
                    h.Append("</tr>")
                Next
                h.Append("</table>")
            Next
            For Each n As String In Notes
                h.Append("<p>").Append(Enc(n)).Append("</p>")
            Next
            h.Append("</body></html>")
            Return h.ToString()
        End Function

        Public Sub WriteHtml(ByVal output As Stream)
            Dim b As Byte() = Encoding.UTF8.GetBytes(ToHtml())
            output.Write(b, 0, b.Length)
        End Sub

        Private Shared Function Enc(ByVal s As String) As String
            Return System.Net.WebUtility.HtmlEncode(If(s, ""))
        End Function

        Public Sub WritePdf(ByVal output As Stream)
            TextPdf.Write(ToLines(), Landscape, output)
        End Sub

        Public Function ToPdf() As Byte()
            Dim ms As New MemoryStream
            WritePdf(ms)
            Return ms.ToArray()
        End Function
    End Class

    ''' <summary>A minimal PDF 1.4 writer: pages of text lines in Helvetica 10pt.</summary>
    Friend NotInheritable Class TextPdf
        Private Sub New()
        End Sub

        Public Shared Sub Write(ByVal lines As IList(Of String), ByVal landscape As Boolean, ByVal output As Stream)
            ' Every page is 612 by 792 points, with the two swapped for landscape, whatever paper
            ' size the report names. Text is cut by character count instead of being placed by a
            ' layout as the report engines do. Portrait gives CInt(532 / 5.2) = 102 characters a
            ' line and 712 \ 12 = 59 lines a page; landscape gives 137 characters and 44 lines.
            Dim pageW As Integer = If(landscape, 792, 612)
            Dim pageH As Integer = If(landscape, 612, 792)
            Const margin As Integer = 40
            Const leading As Integer = 12
            Dim maxChars As Integer = CInt((pageW - 2 * margin) / 5.2)
            Dim perPage As Integer = (pageH - 2 * margin) \ leading

            ' Wrap long lines, then cut into pages.
            Dim wrapped As New List(Of String)
            For Each l As String In lines
                Dim s As String = If(l, "").Replace(vbTab, "    ")
                Do While s.Length > maxChars
                    wrapped.Add(s.Substring(0, maxChars))
                    s = "  " & s.Substring(maxChars)
                Loop
                wrapped.Add(s)
            Next
            Dim pages As New List(Of List(Of String))
            For i As Integer = 0 To wrapped.Count - 1 Step perPage
                pages.Add(wrapped.GetRange(i, Math.Min(perPage, wrapped.Count - i)))
            Next
            If pages.Count = 0 Then pages.Add(New List(Of String))

            Dim body As New MemoryStream
            Dim offsets As New List(Of Long)
            Dim put As Action(Of String) = Sub(text As String)
                                               Dim b As Byte() = Latin1(text)
                                               body.Write(b, 0, b.Length)
                                           End Sub
            put("%PDF-1.4" & vbLf)
            ' Objects: 1 catalog, 2 pages, 3 font, then a page and its content per page.
            Dim kids As New StringBuilder
            For p As Integer = 0 To pages.Count - 1
                kids.Append(4 + 2 * p).Append(" 0 R ")
            Next
            offsets.Add(body.Position)
            put("1 0 obj << /Type /Catalog /Pages 2 0 R >> endobj" & vbLf)
            offsets.Add(body.Position)
            put("2 0 obj << /Type /Pages /Kids [" & kids.ToString() & "] /Count " & pages.Count & " >> endobj" & vbLf)
            offsets.Add(body.Position)
            put("3 0 obj << /Type /Font /Subtype /Type1 /BaseFont /Helvetica /Encoding /WinAnsiEncoding >> endobj" & vbLf)
            For p As Integer = 0 To pages.Count - 1
                Dim content As New StringBuilder
                content.Append("BT /F1 10 Tf ").Append(leading).Append(" TL ").Append(margin).Append(" ").Append(pageH - margin).Append(" Td" & vbLf)
                For Each l As String In pages(p)
                    content.Append("(").Append(Escape(l)).Append(") '" & vbLf)
                Next
                content.Append("ET")
                Dim contentBytes As Byte() = Latin1(content.ToString())
                offsets.Add(body.Position)
                put((4 + 2 * p) & " 0 obj << /Type /Page /Parent 2 0 R /MediaBox [0 0 " & pageW & " " & pageH & "] /Resources << /Font << /F1 3 0 R >> >> /Contents " & (5 + 2 * p) & " 0 R >> endobj" & vbLf)
                offsets.Add(body.Position)
                put((5 + 2 * p) & " 0 obj << /Length " & contentBytes.Length & " >> stream" & vbLf)
                body.Write(contentBytes, 0, contentBytes.Length)
                put(vbLf & "endstream endobj" & vbLf)
            Next
            Dim xref As Long = body.Position
            Dim x As New StringBuilder
            x.Append("xref" & vbLf & "0 ").Append(offsets.Count + 1).Append(vbLf)
            x.Append("0000000000 65535 f " & vbLf)
            For Each o As Long In offsets
                x.Append(o.ToString("0000000000")).Append(" 00000 n " & vbLf)
            Next
            x.Append("trailer << /Size ").Append(offsets.Count + 1).Append(" /Root 1 0 R >>" & vbLf)
            x.Append("startxref" & vbLf).Append(xref).Append(vbLf & "%%EOF" & vbLf)
            put(x.ToString())
            body.WriteTo(output)
        End Sub

        ''' <summary>Latin-1 bytes (as WinAnsi shows them); other characters become "?".</summary>
        Private Shared Function Latin1(ByVal s As String) As Byte()
            Dim b(s.Length - 1) As Byte
            For i As Integer = 0 To s.Length - 1
                b(i) = If(AscW(s(i)) < 256, CByte(AscW(s(i))), CByte(63))
            Next
            Return b
        End Function

        Private Shared Function Escape(ByVal s As String) As String
            Dim sb As New StringBuilder
            For Each ch As Char In s
                Select Case ch
                    Case "("c, ")"c, "\"c
                        sb.Append("\"c).Append(ch)
                    Case Else
                        If AscW(ch) < 32 Then
                            sb.Append(" "c)
                        Else
                            sb.Append(ch)
                        End If
                End Select
            Next
            Return sb.ToString()
        End Function
    End Class

End Namespace
