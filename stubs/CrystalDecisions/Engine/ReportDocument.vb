' Stand-in for CrystalDecisions.CrystalReports.Engine.ReportDocument (Crystal Reports). It does no
' layout and reads no .rpt file: it keeps what the code hands the report (its name, parameter values,
' data sources, logon info, subreports) and its exports list them: the report's title, its parameter
' values and the rows of its tables, as a text PDF, HTML or plain text. A table that was given no rows
' but has logon info applied runs the stored procedure its Location names (see Table.RunProcedure).
Imports System.Web
Imports CrystalDecisions.Shared

Namespace CrystalDecisions.CrystalReports.Engine

    Public Class ReportDocument
        Inherits System.ComponentModel.Component

        Private _fileName As String = ""
        Private _reportDataSource As Object
        Private _hasReportDataSource As Boolean
        Private _database As Database
        Private ReadOnly _dataDefinition As New DataDefinition
        Private ReadOnly _reportDefinition As New ReportDefinition
        Private ReadOnly _printOptions As New PrintOptions
        Private ReadOnly _exportOptions As New ExportOptions
        Private _subreportName As String
        Private _parent As ReportDocument
        Friend ReadOnly SubreportList As New List(Of ReportDocument)

        Public Sub New()
            MyBase.New()
            _database = New Database(Me)
        End Sub

        ''' <summary>The title the stand-in shows: the report file's or resource's name without ".rpt".</summary>
        Friend Overridable ReadOnly Property ReportName() As String
            Get
                If _subreportName IsNot Nothing Then
                    If _subreportName.EndsWith(".rpt", StringComparison.OrdinalIgnoreCase) Then Return _subreportName.Substring(0, _subreportName.Length - 4)
                    Return _subreportName
                End If
                If _fileName <> "" Then Return Path.GetFileNameWithoutExtension(_fileName)
                Return Me.GetType().Name
            End Get
        End Property

        ''' <summary>
        ''' Only records the path, which later sets the title and marks the report as loaded from a
        ''' file. No file is opened or checked, unlike Crystal Reports, whose Load reads the .rpt
        ''' file and throws when it cannot.
        ''' </summary>
        Public Overridable Sub Load(ByVal filename As String)
            _fileName = filename
        End Sub

        Friend ReadOnly Property IsLoadedFromFile() As Boolean
            Get
                Return _fileName <> ""
            End Get
        End Property

        Friend ReadOnly Property IsSubreport() As Boolean
            Get
                Return _subreportName IsNot Nothing
            End Get
        End Property

        Public ReadOnly Property Database() As Database
            Get
                Return _database
            End Get
        End Property

        Public ReadOnly Property DataDefinition() As DataDefinition
            Get
                Return _dataDefinition
            End Get
        End Property

        Public ReadOnly Property ReportDefinition() As ReportDefinition
            Get
                Return _reportDefinition
            End Get
        End Property

        Public ReadOnly Property PrintOptions() As PrintOptions
            Get
                Return _printOptions
            End Get
        End Property

        Public ReadOnly Property ExportOptions() As ExportOptions
            Get
                Return _exportOptions
            End Get
        End Property

        ''' <summary>The report's data: a DataSet (its tables), a DataTable, a DataView, an IDataReader or a list of objects.</summary>
        Public Sub SetDataSource(ByVal val As Object)
            _reportDataSource = val
            _hasReportDataSource = True
        End Sub

        Public Sub SetParameterValue(ByVal name As String, ByVal val As Object)
            _dataDefinition.ParameterFields.Find(name, True).Value = val
        End Sub

        Public Sub SetParameterValue(ByVal name As String, ByVal val As Object, ByVal subreport As String)
            OpenSubreport(subreport).SetParameterValue(name, val)
        End Sub

        ''' <summary>Frees the report's data; it can be given new data and exported again.</summary>
        Public Sub Close()
            _reportDataSource = Nothing
            _hasReportDataSource = False
            SubreportList.Clear()
            _reportDefinition.Objects.Items.Clear()
        End Sub

        ''' <summary>The subreport of that name (made on first use, as the stand-in has no layout).</summary>
        Public Function OpenSubreport(ByVal subreportName As String) As ReportDocument
            ' Unlike Crystal Reports, which looks the subreport up in the report's layout and
            ' fails for a name the report lacks, any name is accepted here. The first call makes a
            ' new subreport, lists it and adds a SubreportObject for it, and later calls with the
            ' same name in any letter case return that one.
            For Each s As ReportDocument In SubreportList
                If String.Equals(s._subreportName, subreportName, StringComparison.OrdinalIgnoreCase) Then Return s
            Next
            Dim sr As New ReportDocument
            sr._subreportName = subreportName
            sr._parent = Me
            SubreportList.Add(sr)
            _reportDefinition.Objects.Items.Add(New SubreportObject(Me, subreportName))
            Return sr
        End Function

#Region "Content"

        Private Function OwnParameters() As List(Of KeyValuePair(Of String, Object))
            Dim l As New List(Of KeyValuePair(Of String, Object))
            For Each p As ParameterFieldDefinition In _dataDefinition.ParameterFields
                l.Add(New KeyValuePair(Of String, Object)(p.Name, p.Value))
            Next
            Return l
        End Function

        ''' <summary>The values a table's procedure may take: the report's own parameters, and for a
        ''' subreport also those of its main report that it does not set itself.</summary>
        Private Function ParameterList() As List(Of KeyValuePair(Of String, Object))
            Dim l As List(Of KeyValuePair(Of String, Object)) = OwnParameters()
            If _parent IsNot Nothing Then
                For Each p As KeyValuePair(Of String, Object) In _parent.ParameterList()
                    If Not l.Exists(Function(x) String.Equals(x.Key, p.Key, StringComparison.OrdinalIgnoreCase)) Then l.Add(p)
                Next
            End If
            Return l
        End Function

        Private Sub AddContent(ByVal c As StandIn.ReportContent, ByVal prefix As String)
            For Each p As KeyValuePair(Of String, Object) In OwnParameters()
                c.AddParameter(prefix & p.Key, p.Value)
            Next
            If _hasReportDataSource Then
                If TypeOf _reportDataSource Is DataSet Then
                    For Each dt As DataTable In CType(_reportDataSource, DataSet).Tables
                        c.Tables.Add(StandIn.ReportTable.FromData(prefix & dt.TableName, dt))
                    Next
                Else
                    c.Tables.Add(StandIn.ReportTable.FromData(prefix & ReportName, _reportDataSource))
                End If
            End If
            For Each t As Table In _database.Tables.Items
                If t.HasDataSource Then
                    c.Tables.Add(StandIn.ReportTable.FromData(prefix & t.Name, t.DataSource))
                ElseIf Not _hasReportDataSource AndAlso t.LogOnApplied AndAlso Not String.IsNullOrEmpty(t.Location) Then
                    Try
                        Dim rt As StandIn.ReportTable = t.RunProcedure(ParameterList())
                        rt.Caption = prefix & rt.Caption
                        c.Tables.Add(rt)
                    Catch ex As Exception
                        c.Notes.Add(prefix & t.Name & ": procedure " & t.Location & " failed: " & ex.Message)
                    End Try
                End If
            Next
            For Each s As ReportDocument In SubreportList
                s.AddContent(c, prefix & s._subreportName & ": ")
            Next
        End Sub

        Friend Function BuildContent() As StandIn.ReportContent
            Dim c As New StandIn.ReportContent(ReportName)
            c.Landscape = (_printOptions.PaperOrientation = PaperOrientation.Landscape)
            AddContent(c, "")
            Return c
        End Function

#End Region

#Region "Export"

        Private Sub WriteFormat(ByVal format As ExportFormatType, ByVal output As Stream)
            Dim c As StandIn.ReportContent = BuildContent()
            Select Case format
                Case ExportFormatType.PortableDocFormat
                    c.WritePdf(output)
                Case ExportFormatType.HTML32, ExportFormatType.HTML40
                    c.WriteHtml(output)
                ' Every other format, such as Excel, Word, rich text or CSV, gets the same UTF-8
                ' plain text here, where Crystal Reports writes a file in the requested format.
                Case Else
                    c.WriteText(output)
            End Select
        End Sub

        Public Function ExportToStream(ByVal formatType As ExportFormatType) As Stream
            Dim ms As New MemoryStream
            WriteFormat(formatType, ms)
            ms.Position = 0
            Return ms
        End Function

        ''' <summary>Writes the report to the disk file that ExportOptions names.</summary>
        Public Sub Export()
            Dim disk As DiskFileDestinationOptions = TryCast(_exportOptions.DestinationOptions, DiskFileDestinationOptions)
            ' Only a disk file destination is taken, so any other ExportDestinationType throws
            ' here, while Crystal Reports also exports to those other destinations.
            If _exportOptions.ExportDestinationType <> ExportDestinationType.DiskFile OrElse disk Is Nothing OrElse String.IsNullOrEmpty(disk.DiskFileName) Then
                Throw New InvalidOperationException("Export needs a disk file destination.")
            End If
            Using fs As New FileStream(disk.DiskFileName, FileMode.Create, FileAccess.Write)
                WriteFormat(_exportOptions.ExportFormatType, fs)
            End Using
        End Sub

        Public Sub ExportToHttpResponse(ByVal options As ExportOptions, ByVal response As HttpResponse, ByVal asAttachment As Boolean, ByVal attachmentName As String)
            Dim ms As New MemoryStream
            WriteFormat(options.ExportFormatType, ms)
            Dim ext As String
            Select Case options.ExportFormatType
                Case ExportFormatType.PortableDocFormat
                    response.ContentType = "application/pdf"
                    ext = ".pdf"
                Case ExportFormatType.HTML32, ExportFormatType.HTML40
                    response.ContentType = "text/html"
                    ext = ".htm"
                Case Else
                    response.ContentType = "text/plain"
                    ext = ".txt"
            End Select
            response.Clear()
            If asAttachment Then
                response.AddHeader("content-disposition", "attachment; filename=" & If(String.IsNullOrEmpty(attachmentName), ReportName, attachmentName) & ext)
            End If
            response.BinaryWrite(ms.ToArray())
            response.End()
        End Sub

#End Region

    End Class

End Namespace
