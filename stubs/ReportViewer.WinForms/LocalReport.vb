' Stand-in for Microsoft.Reporting.WinForms.LocalReport, ReportDataSource, ReportParameter and the
' subreport event (the WinForms ReportViewer). The stand-in does no layout; it lists what the code
' handed the report. When the report definition (the embedded .rdlc resource) can be read, each
' subreport it names is processed through SubreportProcessing; without one (the project ships no
' .rdlc), SubreportProcessing is raised once with an empty ReportPath, so the rows a handler hands in
' are listed too.
Imports System.Collections.ObjectModel
Imports System.Collections.Specialized
Imports System.Xml.Linq

Namespace Microsoft.Reporting.WinForms

    Public Class ReportDataSource
        Public Sub New()
        End Sub

        Public Sub New(ByVal name As String, ByVal dataSourceValue As Object)
            Me.Name = name
            Me.Value = dataSourceValue
        End Sub

        Public Property Name() As String
        Public Property Value() As Object
    End Class

    Public Class ReportDataSourceCollection
        Inherits Collection(Of ReportDataSource)
    End Class

    Public Class ReportParameter
        Private ReadOnly _values As New StringCollection

        ''' <summary>
        ''' The visible argument is dropped in this stub, unlike the real ReportParameter, which
        ''' keeps it in its Visible property.
        ''' </summary>
        Public Sub New(ByVal name As String, ByVal value As String, ByVal visible As Boolean)
            Me.Name = name
            _values.Add(value)
        End Sub

        Public Property Name() As String

        Public ReadOnly Property Values() As StringCollection
            Get
                Return _values
            End Get
        End Property
    End Class

    Public Class SubreportProcessingEventArgs
        Inherits EventArgs

        Private ReadOnly _reportPath As String
        Private ReadOnly _dataSources As New ReportDataSourceCollection

        Friend Sub New(ByVal reportPath As String)
            _reportPath = reportPath
        End Sub

        Public ReadOnly Property ReportPath() As String
            Get
                Return _reportPath
            End Get
        End Property

        Public ReadOnly Property DataSources() As ReportDataSourceCollection
            Get
                Return _dataSources
            End Get
        End Property
    End Class

    Public Delegate Sub SubreportProcessingEventHandler(ByVal sender As Object, ByVal e As SubreportProcessingEventArgs)

    Public Class LocalReport
        Private ReadOnly _dataSources As New ReportDataSourceCollection
        Private ReadOnly _parameters As New List(Of ReportParameter)

        Public Event SubreportProcessing As SubreportProcessingEventHandler

        Public Property ReportEmbeddedResource() As String

        Public ReadOnly Property DataSources() As ReportDataSourceCollection
            Get
                Return _dataSources
            End Get
        End Property

        ''' <summary>Sets the named parameters; a name set before takes the new values.</summary>
        Public Sub SetParameters(ByVal parameters As IEnumerable(Of ReportParameter))
            For Each p As ReportParameter In parameters
                _parameters.RemoveAll(Function(x) String.Equals(x.Name, p.Name, StringComparison.OrdinalIgnoreCase))
                _parameters.Add(p)
            Next
        End Sub

        Private Function Title() As String
            Dim n As String = ReportEmbeddedResource
            If String.IsNullOrEmpty(n) Then Return "Report"
            If n.EndsWith(".rdlc", StringComparison.OrdinalIgnoreCase) Then n = n.Substring(0, n.Length - 5)
            Return n.Substring(n.LastIndexOf("."c) + 1)
        End Function

        ''' <summary>The report definition's XML, when it can be found.</summary>
        Private Function Definition() As XDocument
            Try
                If Not String.IsNullOrEmpty(ReportEmbeddedResource) Then
                    For Each a As System.Reflection.Assembly In AppDomain.CurrentDomain.GetAssemblies()
                        If a.IsDynamic Then Continue For
                        If Array.IndexOf(a.GetManifestResourceNames(), ReportEmbeddedResource) < 0 Then Continue For
                        Using s As Stream = a.GetManifestResourceStream(ReportEmbeddedResource)
                            Return XDocument.Load(s)
                        End Using
                    Next
                End If
            Catch ex As Exception
            End Try
            Return Nothing
        End Function

        Friend Function BuildContent() As StandIn.ReportContent
            Dim c As New StandIn.ReportContent(Title())
            For Each p As ReportParameter In _parameters
                c.AddParameter(p.Name, p.Values)
            Next
            For Each d As ReportDataSource In _dataSources
                c.Tables.Add(StandIn.ReportTable.FromData(d.Name, d.Value))
            Next
            Dim def As XDocument = Definition()
            If def Is Nothing Then
                Dim e As New SubreportProcessingEventArgs("")
                RaiseEvent SubreportProcessing(Me, e)
                For Each d As ReportDataSource In e.DataSources
                    c.Tables.Add(StandIn.ReportTable.FromData(d.Name, d.Value))
                Next
            Else
                Dim seen As New List(Of String)
                For Each el As XElement In def.Descendants()
                    If el.Name.LocalName <> "ReportName" OrElse el.Parent Is Nothing OrElse el.Parent.Name.LocalName <> "Subreport" Then Continue For
                    Dim subName As String = el.Value.Trim()
                    ' Each subreport name is raised only once here, while the real LocalReport
                    ' raises SubreportProcessing for every subreport instance it processes, such
                    ' as once per row of a parent list.
                    If seen.Contains(subName) Then Continue For
                    seen.Add(subName)
                    Dim e As New SubreportProcessingEventArgs(subName)
                    RaiseEvent SubreportProcessing(Me, e)
                    For Each d As ReportDataSource In e.DataSources
                        c.Tables.Add(StandIn.ReportTable.FromData(subName & ": " & d.Name, d.Value))
                    Next
                Next
            End If
            Return c
        End Function
    End Class

End Namespace
