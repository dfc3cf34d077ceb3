' Stand-in for the report definition types of CrystalDecisions.CrystalReports.Engine (Crystal Reports):
' Database/Tables/Table, DataDefinition with its parameter fields, ReportDefinition with sections and
' report objects, subreports and print options. The stand-in has no .rpt layout: a report's tables are
' those the code names, or one table named after the report (its stored procedure); its parameter fields
' are those the code sets; its subreports are those the code opens.
Imports System.Data.SqlClient
Imports CrystalDecisions.Shared

Namespace CrystalDecisions.CrystalReports.Engine

    Public Class Database
        Private ReadOnly _tables As Tables

        Friend Sub New(ByVal report As ReportDocument)
            _tables = New Tables(report)
        End Sub

        Public ReadOnly Property Tables() As Tables
            Get
                Return _tables
            End Get
        End Property
    End Class

    Public Class Tables
        Implements IEnumerable

        Private ReadOnly _report As ReportDocument
        Friend ReadOnly Items As New List(Of Table)

        Friend Sub New(ByVal report As ReportDocument)
            _report = report
        End Sub

        ''' <summary>With no table named yet, the report has one table named after the report.</summary>
        Private Sub EnsureDefault()
            If Items.Count = 0 Then Items.Add(New Table(_report, _report.ReportName))
        End Sub

        Default Public ReadOnly Property Item(ByVal name As String) As Table
            Get
                For Each t As Table In Items
                    If String.Equals(t.Name, name, StringComparison.OrdinalIgnoreCase) Then Return t
                Next
                Dim nt As New Table(_report, name)
                Items.Add(nt)
                Return nt
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            EnsureDefault()
            Return Items.ToArray().GetEnumerator()
        End Function
    End Class

    ''' <summary>A table of the report: rows handed in with SetDataSource, or the rows of the stored
    ''' procedure named by Location, run with the logon info applied to it.</summary>
    Public Class Table
        Private ReadOnly _report As ReportDocument
        Private _logOnInfo As New TableLogOnInfo
        Private _applied As Boolean
        Friend DataSource As Object
        Friend HasDataSource As Boolean

        Friend Sub New(ByVal report As ReportDocument, ByVal name As String)
            _report = report
            Me.Name = name
            Me.Location = name
        End Sub

        Public Property Name() As String
        Public Property Location() As String

        Public ReadOnly Property LogOnInfo() As TableLogOnInfo
            Get
                Return _logOnInfo
            End Get
        End Property

        Public Sub ApplyLogOnInfo(ByVal logonInfo As TableLogOnInfo)
            _logOnInfo = logonInfo
            _applied = logonInfo IsNot Nothing AndAlso logonInfo.ConnectionInfo IsNot Nothing
        End Sub

        Public Sub SetDataSource(ByVal val As Object)
            DataSource = val
            HasDataSource = True
        End Sub

        Friend ReadOnly Property LogOnApplied() As Boolean
            Get
                Return _applied
            End Get
        End Property

        Friend Function ConnectionString() As String
            Dim ci As ConnectionInfo = _logOnInfo.ConnectionInfo
            Dim b As New SqlConnectionStringBuilder
            b.DataSource = ci.ServerName
            If Not String.IsNullOrEmpty(ci.DatabaseName) Then b.InitialCatalog = ci.DatabaseName
            If String.IsNullOrEmpty(ci.UserID) Then
                b.IntegratedSecurity = True
            Else
                b.UserID = ci.UserID
                b.Password = ci.Password
            End If
            Return b.ConnectionString
        End Function

        ''' <summary>True when a connection opens with the logon info applied to the table.</summary>
        Public Function TestConnectivity() As Boolean
            If HasDataSource Then Return True
            Try
                Using cn As New SqlConnection(ConnectionString())
                    cn.Open()
                End Using
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>Runs the stored procedure named by Location with those report parameters whose names
        ''' the procedure takes (all of them when its parameter list cannot be read).</summary>
        Friend Function RunProcedure(ByVal parameters As IList(Of KeyValuePair(Of String, Object))) As StandIn.ReportTable
            Dim proc As String = Location
            If proc.IndexOf(";"c) > 0 Then proc = proc.Substring(0, proc.IndexOf(";"c))
            Using cn As New SqlConnection(ConnectionString())
                cn.Open()
                Dim wanted As New List(Of String)
                Try
                    Using q As New SqlCommand("SELECT PARAMETER_NAME FROM INFORMATION_SCHEMA.PARAMETERS WHERE SPECIFIC_NAME = @name ORDER BY ORDINAL_POSITION", cn)
                        q.Parameters.AddWithValue("@name", proc.Substring(proc.LastIndexOf("."c) + 1))
                        Using r As SqlDataReader = q.ExecuteReader()
                            While r.Read()
                                If Not r.IsDBNull(0) Then wanted.Add(r.GetString(0).TrimStart("@"c))
                            End While
                        End Using
                    End Using
                Catch ex As Exception
                    wanted.Clear()
                End Try
                Using cmd As New SqlCommand(proc, cn)
                    cmd.CommandType = CommandType.StoredProcedure
                    For Each p As KeyValuePair(Of String, Object) In parameters
                        Dim bare As String = p.Key.TrimStart("@"c)
                        ' A value set by position (SetParameterValue(0, ...)) goes to the procedure's parameter of that position.
                        Dim index As Integer
                        If Integer.TryParse(bare, index) AndAlso index >= 0 AndAlso index < wanted.Count Then bare = wanted(index)
                        If wanted.Count > 0 AndAlso Not wanted.Exists(Function(w) String.Equals(w, bare, StringComparison.OrdinalIgnoreCase)) Then Continue For
                        If cmd.Parameters.Contains("@" & bare) Then Continue For
                        cmd.Parameters.AddWithValue("@" & bare, If(p.Value, DBNull.Value))
                    Next
                    Using r As SqlDataReader = cmd.ExecuteReader()
                        Return StandIn.ReportTable.FromData(Name & " (" & proc & ")", r)
                    End Using
                End Using
            End Using
        End Function
    End Class

    Public Class ParameterFieldDefinition
        Implements CrystalDecisions.Shared.IParameterField

        Private ReadOnly _name As String
        Friend Value As Object

        Friend Sub New(ByVal name As String)
            _name = name
        End Sub

        Friend ReadOnly Property Name() As String
            Get
                Return _name
            End Get
        End Property
    End Class

    ''' <summary>The parameter fields of a report, in the order the code first set them.</summary>
    Public Class ParameterFieldDefinitions
        Implements IEnumerable

        Friend ReadOnly Items As New List(Of ParameterFieldDefinition)

        Default Public ReadOnly Property Item(ByVal index As Integer) As ParameterFieldDefinition
            Get
                Return Items(index)
            End Get
        End Property

        Friend Function Find(ByVal name As String, ByVal create As Boolean) As ParameterFieldDefinition
            For Each p As ParameterFieldDefinition In Items
                If String.Equals(p.Name, name, StringComparison.OrdinalIgnoreCase) Then Return p
            Next
            If Not create Then Return Nothing
            Dim np As New ParameterFieldDefinition(name)
            Items.Add(np)
            Return np
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Items.GetEnumerator()
        End Function
    End Class

    Public Class DataDefinition
        Private ReadOnly _parameterFields As New ParameterFieldDefinitions

        Public ReadOnly Property ParameterFields() As ParameterFieldDefinitions
            Get
                Return _parameterFields
            End Get
        End Property
    End Class

    Public Class ReportObject
        Public Property Name() As String
        ''' <summary>
        ''' Kind is fixed at FieldObject in this stub for every report object that is not a
        ''' subreport, whereas Crystal Reports gives each object its own kind, such as text, line,
        ''' box or picture.
        ''' </summary>
        Public Overridable ReadOnly Property Kind() As ReportObjectKind
            Get
                Return ReportObjectKind.FieldObject
            End Get
        End Property
    End Class

    Public Class SubreportObject
        Inherits ReportObject

        Private ReadOnly _parent As ReportDocument

        Friend Sub New(ByVal parent As ReportDocument, ByVal subreportName As String)
            _parent = parent
            Me.Name = subreportName
            Me.SubreportName = subreportName
        End Sub

        Public Property SubreportName() As String

        Public Overrides ReadOnly Property Kind() As ReportObjectKind
            Get
                Return ReportObjectKind.SubreportObject
            End Get
        End Property

        Public Function OpenSubreport(ByVal subreportName As String) As ReportDocument
            Return _parent.OpenSubreport(subreportName)
        End Function
    End Class

    Public Class ReportObjects
        Implements IEnumerable

        Friend ReadOnly Items As New List(Of ReportObject)

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Items.ToArray().GetEnumerator()
        End Function
    End Class

    Public Class Section
        Private ReadOnly _reportObjects As New ReportObjects

        Public Property Name() As String

        Public ReadOnly Property ReportObjects() As ReportObjects
            Get
                Return _reportObjects
            End Get
        End Property
    End Class

    Public Class Sections
        Implements IEnumerable

        Friend ReadOnly Items As New List(Of Section)

        Default Public ReadOnly Property Item(ByVal index As Integer) As Section
            Get
                Return Items(index)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Items.GetEnumerator()
        End Function
    End Class

    Public Class ReportDefinition
        Private ReadOnly _sections As New Sections
        Friend ReadOnly Objects As New ReportObjects

        Public ReadOnly Property Sections() As Sections
            Get
                Return _sections
            End Get
        End Property

        ''' <summary>The report's objects: here, one SubreportObject per subreport the code opened.</summary>
        Public ReadOnly Property ReportObjects() As ReportObjects
            Get
                Return Objects
            End Get
        End Property
    End Class

    ''' <summary>
    ''' This stub keeps only the paper orientation, whereas the Crystal Reports PrintOptions also
    ''' carries paper size, page margins and printer settings.
    ''' </summary>
    Public Class PrintOptions
        Public Property PaperOrientation() As PaperOrientation = PaperOrientation.DefaultPaperOrientation
    End Class

End Namespace
