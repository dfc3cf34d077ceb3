' Stand-in for the report controls of DataDynamics.ActiveReports (ActiveReports): ARControl, Label,
' TextBox, Line, Shape, Picture, PageBreak, SubReport and ChartControl, with the properties the project
' sets. They draw nothing; a report run (ActiveReport.Run) records the text each visible control shows.

Namespace DataDynamics.ActiveReports

    Public Enum SummaryFunc
        Sum = 0
        Avg = 1
        Count = 2
        Min = 3
        Max = 4
        Var = 5
        VarP = 6
        StdDev = 7
        StdDevP = 8
        DSum = 9
        DAvg = 10
        DCount = 11
    End Enum

    Public Enum SummaryType
        None = 0
        GrandTotal = 1
        SubTotal = 2
        PageTotal = 3
        PageCount = 4
    End Enum

    Public Enum SummaryRunning
        None = 0
        Group = 1
        All = 2
    End Enum

    Public Class ARControl
        Public Property Name() As String = ""
        Public Property Visible() As Boolean = True
        Public Property Height() As Single
        Public Property DataField() As String = ""

        ''' <summary>The section that holds the control.</summary>
        Public Property Parent() As Section

        ''' <summary>The text the control shows in the document; Nothing when it shows none.</summary>
        Friend Overridable Function ShownText() As String
            Return Nothing
        End Function

        ''' <summary>Takes the value of its bound field (before the section's Format event).</summary>
        Friend Overridable Sub Bind(ByVal fields As FieldCollection)
        End Sub
    End Class

    Public Class Label
        Inherits ARControl

        Public Property Text() As String = ""
        Public Property Value() As Object
            Get
                Return Text
            End Get
            Set(ByVal value As Object)
                Text = StandIn.ReportTable.FormatValue(value)
            End Set
        End Property

        Friend Overrides Sub Bind(ByVal fields As FieldCollection)
            If DataField <> "" AndAlso fields.Contains(DataField) Then Value = fields(DataField).Value
        End Sub

        Friend Overrides Function ShownText() As String
            Return Text
        End Function
    End Class

    Public Class TextBox
        Inherits ARControl

        Private _value As Object
        Private _text As String = ""

        Public Property Text() As String
            Get
                Return _text
            End Get
            Set(ByVal value As String)
                _text = If(value, "")
                _value = _text
            End Set
        End Property

        Public Property Value() As Object
            Get
                Return _value
            End Get
            Set(ByVal value As Object)
                _value = value
                _text = FormatOutput(value)
            End Set
        End Property

        Public Property OutputFormat() As String = ""
        Public Property SummaryFunc() As SummaryFunc = SummaryFunc.Sum
        Public Property SummaryType() As SummaryType = SummaryType.None
        Public Property SummaryRunning() As SummaryRunning = SummaryRunning.None
        Public Property SummaryGroup() As String = ""

        Private Function FormatOutput(ByVal value As Object) As String
            If value Is Nothing OrElse value Is DBNull.Value Then Return ""
            If OutputFormat <> "" AndAlso TypeOf value Is IFormattable Then
                Try
                    Return Microsoft.VisualBasic.Strings.Format(value, OutputFormat)
                Catch ex As Exception
                End Try
            End If
            Return StandIn.ReportTable.FormatValue(value)
        End Function

        Friend Overrides Sub Bind(ByVal fields As FieldCollection)
            ' Bind skips any box whose SummaryType is not None, and this class computes no total,
            ' so such a box keeps the text the code gave it; in ActiveReports such a box shows the
            ' SummaryFunc of its DataField over its group, page or report.
            If SummaryType = SummaryType.None AndAlso DataField <> "" AndAlso fields.Contains(DataField) Then
                Value = fields(DataField).Value
            End If
        End Sub

        Friend Overrides Function ShownText() As String
            Return _text
        End Function
    End Class

    Public Class Line
        Inherits ARControl
    End Class

    Public Class Shape
        Inherits ARControl
    End Class

    Public Class Picture
        Inherits ARControl
        Public Property Image() As Image

        Friend Overrides Function ShownText() As String
            If Image Is Nothing Then Return Nothing
            Return "[picture " & Image.Width & "x" & Image.Height & "]"
        End Function
    End Class

    Public Class PageBreak
        Inherits ARControl
        Public Property Enabled() As Boolean = True
    End Class

    ''' <summary>Holds a report that runs, with this control's report as its parent, each time the
    ''' section that holds the control is printed.</summary>
    Public Class SubReport
        Inherits ARControl
        Public Property Report() As ActiveReport
    End Class

    ''' <summary>A chart: the stand-in lists its series' points (X value = Y values).</summary>
    Public Class ChartControl
        Inherits ARControl

        Private ReadOnly _series As New Chart.SeriesCollection

        Public ReadOnly Property Series() As Chart.SeriesCollection
            Get
                Return _series
            End Get
        End Property

        Public Property DataSource() As Object

        Friend Function ChartLines() As List(Of String)
            Dim lines As New List(Of String)
            For Each s As Chart.Series In _series
                Dim pts As New List(Of String)
                If s.Points.Count = 0 AndAlso DataSource IsNot Nothing AndAlso s.ValueMemberX <> "" AndAlso s.ValueMembersY <> "" Then
                    Dim t As StandIn.ReportTable = StandIn.ReportTable.FromData("", DataSource)
                    Dim xi As Integer = t.Columns.FindIndex(Function(c) String.Equals(c, s.ValueMemberX, StringComparison.OrdinalIgnoreCase))
                    Dim yi As Integer = t.Columns.FindIndex(Function(c) String.Equals(c, s.ValueMembersY, StringComparison.OrdinalIgnoreCase))
                    If xi >= 0 AndAlso yi >= 0 Then
                        For Each r As String() In t.Rows
                            pts.Add(r(xi) & " = " & r(yi))
                        Next
                    End If
                Else
                    For Each p As Chart.DataPoint In s.Points
                        pts.Add(StandIn.ReportTable.FormatValue(p.XValue) & " = " & p.YValues.ToString())
                    Next
                End If
                lines.Add("Chart (" & s.Type.ToString() & "): " & String.Join("; ", pts.ToArray()))
            Next
            Return lines
        End Function
    End Class

End Namespace
