' Stand-in for DataDynamics.ActiveReports.ActiveReport (ActiveReports). It does no layout. LoadLayout
' reads the sections and controls of an .rpx layout (ActiveReports' XML layout file) embedded in the
' report's assembly. Run walks the rows of DataSource (a DataSet with DataMember, DataTable, DataView,
' IDataReader or list), raising ReportStart, DataInitialize, FetchData, NoData and the sections'
' Format and BeforePrint as ActiveReports does; it starts a group where a group header's DataField
' changes, binds controls to their DataField, sums summary text boxes, runs subreports, and records
' the text of each printed section's visible controls in Document.
Imports System.Xml.Linq

Namespace DataDynamics.ActiveReports

    Public Class ActiveReport
        Inherits System.ComponentModel.Component

        Public Class FetchEventArgs
            Inherits EventArgs
            Public Property EOF() As Boolean
        End Class

        Public Delegate Sub FetchEventHandler(ByVal sender As Object, ByVal eArgs As FetchEventArgs)

        Public Event ReportStart As EventHandler
        Public Event DataInitialize As EventHandler
        Public Event FetchData As FetchEventHandler
        Public Event NoData As EventHandler

        Private ReadOnly _sections As New SectionCollection
        Private ReadOnly _fields As New FieldCollection
        Private ReadOnly _pageSettings As New PageSettings
        Private ReadOnly _document As New Document.Document
        Private _cancelled As Boolean
        Private _body As List(Of String)

        Public Property DataSource() As Object
        Public Property DataMember() As String = ""
        Public Property ParentReport() As ActiveReport

        Public ReadOnly Property Sections() As SectionCollection
            Get
                Return _sections
            End Get
        End Property

        Public ReadOnly Property Fields() As FieldCollection
            Get
                Return _fields
            End Get
        End Property

        Public ReadOnly Property PageSettings() As PageSettings
            Get
                Return _pageSettings
            End Get
        End Property

        Public ReadOnly Property Document() As Document.Document
            Get
                Return _document
            End Get
        End Property

        ''' <summary>Stops the run; a report cancelled before it printed anything leaves an empty document.</summary>
        Public Sub Cancel()
            _cancelled = True
        End Sub

#Region "Layout"

        ''' <summary>Reads the layout embedded in the report type's assembly under that resource name.</summary>
        Public Sub LoadLayout(ByVal type As Type, ByVal resourceName As String)
            Dim s As Stream = type.Assembly.GetManifestResourceStream(resourceName)
            If s Is Nothing Then
                Throw New ArgumentException("The layout resource '" & resourceName & "' is not embedded in " & type.Assembly.GetName().Name & ".", "resourceName")
            End If
            Using s
                LoadLayout(s)
            End Using
        End Sub

        ''' <summary>Reads the Section and Control elements of an .rpx layout: their kinds (Type), names,
        ''' DataField, Text/Caption, Visible and the summary settings of text boxes.</summary>
        Private Sub LoadLayout(ByVal stream As Stream)
            Dim doc As XDocument = XDocument.Load(stream)
            _sections.Clear()
            For Each se As XElement In doc.Descendants().Where(Function(x) x.Name.LocalName = "Section")
                Dim sec As Section
                Select Case Attr(se, "Type").Replace("AR.", "")
                    Case "ReportHeader" : sec = New ReportHeader
                    Case "ReportFooter" : sec = New ReportFooter
                    Case "PageHeader" : sec = New PageHeader
                    Case "PageFooter" : sec = New PageFooter
                    Case "GroupHeader"
                        Dim gh As New GroupHeader
                        gh.DataField = Attr(se, "DataField")
                        sec = gh
                    Case "GroupFooter" : sec = New GroupFooter
                    Case Else : sec = New Detail
                End Select
                sec.Name = Attr(se, "Name")
                sec.Visible = Attr(se, "Visible") <> "0" AndAlso Not Attr(se, "Visible").Equals("False", StringComparison.OrdinalIgnoreCase)
                For Each ce As XElement In se.Elements().Where(Function(x) x.Name.LocalName = "Control")
                    sec.Controls.Add(ControlFromLayout(ce))
                Next
                _sections.Add(sec)
            Next
        End Sub

        Private Shared Function Attr(ByVal e As XElement, ByVal name As String) As String
            Dim a As XAttribute = e.Attribute(name)
            Return If(a Is Nothing, "", a.Value)
        End Function

        Private Shared Function EnumAttr(Of T As Structure)(ByVal e As XElement, ByVal name As String, ByVal def As T) As T
            Dim v As String = Attr(e, name)
            Dim r As T
            If v <> "" AndAlso [Enum].TryParse(v, True, r) Then Return r
            Return def
        End Function

        Private Shared Function ControlFromLayout(ByVal ce As XElement) As ARControl
            Dim kind As String = Attr(ce, "Type").Replace("AR.", "")
            Dim text As String = If(ce.Attribute("Text") IsNot Nothing, Attr(ce, "Text"), Attr(ce, "Caption"))
            Dim c As ARControl
            Select Case kind
                Case "Label"
                    c = New Label With {.Text = text}
                Case "Field", "TextBox"
                    c = New TextBox With {.Text = text, .OutputFormat = Attr(ce, "OutputFormat"),
                        .SummaryType = EnumAttr(ce, "SummaryType", SummaryType.None),
                        .SummaryFunc = EnumAttr(ce, "SummaryFunc", SummaryFunc.Sum),
                        .SummaryRunning = EnumAttr(ce, "SummaryRunning", SummaryRunning.None),
                        .SummaryGroup = Attr(ce, "SummaryGroup")}
                Case "Line" : c = New Line
                Case "Shape" : c = New Shape
                Case "Image", "Picture" : c = New Picture
                Case "PageBreak" : c = New PageBreak
                Case "SubReport" : c = New SubReport
                Case Else
                    If kind.Contains("Chart") OrElse Attr(ce, "Class").Contains("Chart") Then
                        c = New ChartControl
                    Else
                        c = New Label With {.Text = text}
                    End If
            End Select
            c.Name = Attr(ce, "Name")
            c.DataField = Attr(ce, "DataField")
            c.Visible = Attr(ce, "Visible") <> "0" AndAlso Not Attr(ce, "Visible").Equals("False", StringComparison.OrdinalIgnoreCase)
            Return c
        End Function

#End Region

#Region "Run"

        Private Class Summary
            Public Box As TextBox
            Public ResetGroup As String
            Public ReadOnly Values As New List(Of Object)
        End Class

        Private _summaries As List(Of Summary)

        Public Sub Run()
            _cancelled = False
            _body = New List(Of String)
            RaiseEvent ReportStart(Me, EventArgs.Empty)
            If _cancelled Then
                Finish(False)
                Return
            End If

            ' DataInitialize comes before the data is read: the code may set DataSource there.
            RaiseEvent DataInitialize(Me, EventArgs.Empty)
            Dim columns As New List(Of String)
            Dim rows As List(Of Object()) = Nothing
            If DataSource IsNot Nothing Then
                rows = StandIn.ReportTable.ReadRows(DataSource, DataMember, columns)
                For Each c As String In columns
                    _fields.Add(c)
                Next
            End If

            Dim headers As List(Of GroupHeader) = _sections.OfType(Of GroupHeader)().ToList()
            Dim footers As List(Of GroupFooter) = _sections.OfType(Of GroupFooter)().ToList()
            PrepareSummaries(headers, footers)

            For Each s As Section In _sections.Where(Function(x) TypeOf x Is ReportHeader OrElse TypeOf x Is PageHeader)
                PrintSection(s)
            Next

            Dim index As Integer = 0
            Dim count As Integer = 0
            Dim previousKeys As Object() = Nothing
            Dim previousValues As Object() = Nothing
            Do While Not _cancelled
                Dim e As New FetchEventArgs
                If rows IsNot Nothing Then
                    If index >= rows.Count Then Exit Do
                    For i As Integer = 0 To columns.Count - 1
                        _fields(columns(i)).Value = rows(index)(i)
                    Next
                    e.EOF = False
                Else
                    e.EOF = True
                End If
                index += 1
                RaiseEvent FetchData(Me, e)
                If e.EOF Then Exit Do
                count += 1

                Dim values As Object() = _fields.Select(Function(f) f.Value).ToArray()
                Dim keys As Object() = headers.Select(Function(h) GroupKey(h)).ToArray()
                Dim firstChanged As Integer = 0
                If previousKeys IsNot Nothing Then
                    firstChanged = headers.Count
                    For g As Integer = 0 To headers.Count - 1
                        If Not Object.Equals(keys(g), previousKeys(g)) Then
                            firstChanged = g
                            Exit For
                        End If
                    Next
                    If firstChanged < headers.Count Then
                        ' Group footers print with the last row of their group.
                        SetFieldValues(previousValues)
                        For g As Integer = headers.Count - 1 To firstChanged Step -1
                            PrintFooterOf(g, headers, footers)
                        Next
                        SetFieldValues(values)
                    End If
                End If
                For g As Integer = firstChanged To headers.Count - 1
                    ResetSummaries(headers(g).Name)
                    PrintSection(headers(g))
                Next
                AccumulateSummaries()
                For Each d As Section In _sections.OfType(Of Detail)()
                    PrintSection(d)
                Next
                previousKeys = keys
                previousValues = values
            Loop

            If count = 0 Then
                RaiseEvent NoData(Me, EventArgs.Empty)
                If _cancelled Then
                    ' Nothing of it prints, its headers neither (a subreport adds no lines).
                    _body.Clear()
                    Finish(True)
                    Return
                End If
            Else
                For g As Integer = headers.Count - 1 To 0 Step -1
                    PrintFooterOf(g, headers, footers)
                Next
            End If
            For Each s As Section In _sections.Where(Function(x) TypeOf x Is ReportFooter OrElse TypeOf x Is PageFooter)
                PrintSection(s)
            Next
            Finish(False)
        End Sub

        Private Sub Finish(ByVal empty As Boolean)
            Dim c As New StandIn.ReportContent(ReportTitle())
            c.Landscape = (_pageSettings.Orientation = DataDynamics.ActiveReports.Document.PageOrientation.Landscape)
            If Not empty Then c.Notes.AddRange(_body)
            _document.SetContent(c)
        End Sub

        Private Function ReportTitle() As String
            Return Me.GetType().Name
        End Function

        ''' <summary>The lines this run printed (its own sections and its subreports').</summary>
        Friend ReadOnly Property BodyLines() As List(Of String)
            Get
                Return If(_body, New List(Of String))
            End Get
        End Property

        Private Function GroupKey(ByVal h As GroupHeader) As Object
            If h.DataField <> "" AndAlso _fields.Contains(h.DataField) Then Return _fields(h.DataField).Value
            Return Nothing
        End Function

        Private Sub SetFieldValues(ByVal values As Object())
            For i As Integer = 0 To Math.Min(values.Length, _fields.Count) - 1
                _fields(i).Value = values(i)
            Next
        End Sub

        ''' <summary>The group footer paired with header g: headers and footers nest, so the first header
        ''' goes with the last footer.</summary>
        Private Sub PrintFooterOf(ByVal g As Integer, ByVal headers As List(Of GroupHeader), ByVal footers As List(Of GroupFooter))
            Dim f As Integer = footers.Count - 1 - g
            If f >= 0 AndAlso f < footers.Count Then PrintSection(footers(f))
        End Sub

        Private Sub PrepareSummaries(ByVal headers As List(Of GroupHeader), ByVal footers As List(Of GroupFooter))
            _summaries = New List(Of Summary)
            For Each s As Section In _sections
                For Each tb As TextBox In s.Controls.OfType(Of TextBox)()
                    If tb.SummaryType = SummaryType.None OrElse tb.DataField = "" Then Continue For
                    Dim sm As New Summary With {.Box = tb}
                    If tb.SummaryType = SummaryType.SubTotal Then
                        If tb.SummaryGroup <> "" Then
                            sm.ResetGroup = tb.SummaryGroup
                        ElseIf TypeOf s Is GroupFooter Then
                            Dim g As Integer = footers.Count - 1 - footers.IndexOf(CType(s, GroupFooter))
                            If g >= 0 AndAlso g < headers.Count Then sm.ResetGroup = headers(g).Name
                        ElseIf TypeOf s Is GroupHeader Then
                            sm.ResetGroup = s.Name
                        End If
                    End If
                    _summaries.Add(sm)
                Next
            Next
        End Sub

        Private Sub ResetSummaries(ByVal groupName As String)
            For Each sm As Summary In _summaries
                If sm.ResetGroup IsNot Nothing AndAlso String.Equals(sm.ResetGroup, groupName, StringComparison.OrdinalIgnoreCase) Then sm.Values.Clear()
            Next
        End Sub

        Private Sub AccumulateSummaries()
            For Each sm As Summary In _summaries
                If _fields.Contains(sm.Box.DataField) Then sm.Values.Add(_fields(sm.Box.DataField).Value)
            Next
        End Sub

        Private Shared Function Aggregate(ByVal func As SummaryFunc, ByVal values As List(Of Object)) As Object
            Dim present As List(Of Object) = values.Where(Function(v) v IsNot Nothing AndAlso v IsNot DBNull.Value).ToList()
            If func = SummaryFunc.Count OrElse func = SummaryFunc.DCount Then Return present.Count
            Dim nums As New List(Of Double)
            For Each v As Object In present
                Dim d As Double
                If Double.TryParse(Convert.ToString(v, Globalization.CultureInfo.InvariantCulture), Globalization.NumberStyles.Any, Globalization.CultureInfo.InvariantCulture, d) Then nums.Add(d)
            Next
            Select Case func
                Case SummaryFunc.Avg, SummaryFunc.DAvg
                    If nums.Count = 0 Then Return Nothing
                    Return nums.Average()
                Case SummaryFunc.Min
                    If nums.Count = 0 Then Return Nothing
                    Return nums.Min()
                Case SummaryFunc.Max
                    If nums.Count = 0 Then Return Nothing
                    Return nums.Max()
                Case Else
                    Return nums.Sum()
            End Select
        End Function

        ''' <summary>Binds the section's controls, raises Format, and records what its visible controls show.</summary>
        Private Sub PrintSection(ByVal s As Section)
            For Each c As ARControl In s.Controls
                c.Bind(_fields)
            Next
            For Each sm As Summary In _summaries
                If sm.Box.Parent Is s Then sm.Box.Value = Aggregate(sm.Box.SummaryFunc, sm.Values)
            Next
            s.OnFormat()
            If Not s.Visible OrElse _cancelled Then Return
            s.OnBeforePrint()
            Dim texts As New List(Of String)
            Dim extra As New List(Of String)
            For Each c As ARControl In s.Controls
                If Not c.Visible Then Continue For
                If TypeOf c Is SubReport Then
                    Dim r As ActiveReport = CType(c, SubReport).Report
                    If r IsNot Nothing Then
                        r.ParentReport = Me
                        r.Run()
                        For Each l As String In r.BodyLines
                            extra.Add("  " & l)
                        Next
                    End If
                ElseIf TypeOf c Is ChartControl Then
                    extra.AddRange(CType(c, ChartControl).ChartLines())
                Else
                    Dim t As String = c.ShownText()
                    If Not String.IsNullOrEmpty(t) Then texts.Add(t.Replace(vbCrLf, " ").Replace(vbLf, " "))
                End If
            Next
            If texts.Count > 0 Then _body.Add(String.Join(" | ", texts.ToArray()))
            _body.AddRange(extra)
        End Sub

#End Region

    End Class

End Namespace
