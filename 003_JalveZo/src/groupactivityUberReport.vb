' Produces a group activity report by running one stored procedure that returns three result sets,
' copying them into three DataSet tables, and giving those tables to child reports in the Detail
' section's subreport slots. The caller sets the public properties first, because ReportStart
' reads them as query parameters. ReportStart fills the tables and binds this report to a one-row
' dummy table, then chooses which subreports and page break to show from IsAllGroups. All data
' work happens in that single handler, in a fixed order: fill the tables, bind this report, then
' build the child reports.
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document
Imports System.Data.SqlClient

Public Class groupactivityUberReport
    Inherits DataDynamics.ActiveReports.ActiveReport

    ''' <summary>
    ''' These backing fields hold the query inputs. Nothing checks or defaults them, apart from
    ''' _isallgroups.
    ''' </summary>
    Private _startdate As DateTime
    Private _enddate As DateTime
    Private _grouptoget As Integer
    Private _fkuser As Integer
    Private _sessionid As String
    Private _connectionstring As String
    ''' <summary>
    ''' With the default of False, only the name list and the per-group breakdown are shown.
    ''' </summary>
    Private _isallgroups As Boolean = False

    Public Sub New()
        MyBase.New()
        InitializeReport()
    End Sub

    Public Property STARTDATE() As DateTime
        Get
            Return _startdate
        End Get
        Set(ByVal Value As DateTime)
            _startdate = Value
        End Set
    End Property

    Public Property ENDDATE() As DateTime
        Get
            Return _enddate
        End Get
        Set(ByVal Value As DateTime)
            _enddate = Value
        End Set
    End Property

    Public Property GROUPTOGET() As Integer
        Get
            Return _grouptoget
        End Get
        Set(ByVal Value As Integer)
            _grouptoget = Value
        End Set
    End Property

    Public Property FK_USER() As Integer
        Get
            Return _fkuser
        End Get
        Set(ByVal Value As Integer)
            _fkuser = Value
        End Set
    End Property

    ''' <summary>
    ''' ReportStart opens a new SqlConnection with this value each time the report runs.
    ''' </summary>
    Public Property CONNECTIONSTRING() As String
        Get
            Return _connectionstring
        End Get
        Set(ByVal Value As String)
            _connectionstring = Value
        End Set
    End Property

    Public Property SESSIONID() As String
        Get
            Return _sessionid
        End Get
        Set(ByVal Value As String)
            _sessionid = Value
        End Set
    End Property

    Public Property IsAllGroups() As Boolean
        Get
            Return _isallgroups
        End Get
        Set(ByVal Value As Boolean)
            _isallgroups = Value
        End Set
    End Property

#Region "Controls"

    Private WithEvents ReportHeader As DataDynamics.ActiveReports.ReportHeader = Nothing
    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader = Nothing
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail = Nothing
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter = Nothing
    Private WithEvents ReportFooter As DataDynamics.ActiveReports.ReportFooter = Nothing
    Private Label1 As DataDynamics.ActiveReports.Label = Nothing
    Private SubReport1 As DataDynamics.ActiveReports.SubReport = Nothing
    Private SubReport2 As DataDynamics.ActiveReports.SubReport = Nothing
    Private SubReport3 As DataDynamics.ActiveReports.SubReport = Nothing
    Private PageBreak1 As DataDynamics.ActiveReports.PageBreak = Nothing
    Private lblPage As DataDynamics.ActiveReports.Label = Nothing
    Private txtPageNumber As DataDynamics.ActiveReports.TextBox = Nothing
    Private Label2 As DataDynamics.ActiveReports.Label = Nothing
    Private txtPageCount As DataDynamics.ActiveReports.TextBox = Nothing
    Private tbUberFooter As DataDynamics.ActiveReports.TextBox = Nothing

#End Region

#Region "ActiveReports Designer generated code"
    ''' <summary>
    ''' As with the child reports, controls are bound by their position in the layout, so the Detail
    ''' section must hold three subreports and then a page break, in that order.
    ''' </summary>
    Public Sub InitializeReport()
        Me.LoadLayout(Me.GetType, "JalveZo.groupactivityUberReport.rpx")
        Me.ReportHeader = CType(Me.Sections("ReportHeader"), DataDynamics.ActiveReports.ReportHeader)
        Me.PageHeader = CType(Me.Sections("PageHeader"), DataDynamics.ActiveReports.PageHeader)
        Me.Detail = CType(Me.Sections("Detail"), DataDynamics.ActiveReports.Detail)
        Me.PageFooter = CType(Me.Sections("PageFooter"), DataDynamics.ActiveReports.PageFooter)
        Me.ReportFooter = CType(Me.Sections("ReportFooter"), DataDynamics.ActiveReports.ReportFooter)
        Me.Label1 = CType(Me.ReportHeader.Controls(0), DataDynamics.ActiveReports.Label)
        Me.SubReport1 = CType(Me.Detail.Controls(0), DataDynamics.ActiveReports.SubReport)
        Me.SubReport2 = CType(Me.Detail.Controls(1), DataDynamics.ActiveReports.SubReport)
        Me.SubReport3 = CType(Me.Detail.Controls(2), DataDynamics.ActiveReports.SubReport)
        Me.PageBreak1 = CType(Me.Detail.Controls(3), DataDynamics.ActiveReports.PageBreak)
        Me.lblPage = CType(Me.PageFooter.Controls(0), DataDynamics.ActiveReports.Label)
        Me.txtPageNumber = CType(Me.PageFooter.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.Label2 = CType(Me.PageFooter.Controls(2), DataDynamics.ActiveReports.Label)
        Me.txtPageCount = CType(Me.PageFooter.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.tbUberFooter = CType(Me.PageFooter.Controls(4), DataDynamics.ActiveReports.TextBox)
    End Sub

#End Region


    ''' <summary>
    ''' Runs once before data is read. It must set DataSource and DataMember here, because the
    ''' engine starts fetching records after this handler returns.
    ''' </summary>
    Private Sub groupactivityUberReport_ReportStart(ByVal sender As Object, ByVal e As EventArgs) Handles Me.ReportStart

        'make the dataset!!!!

        Dim ds As New DataSet
        Dim dt As New DataTable
        Dim dr As DataRow

        ' Tables are added in the same order as the procedure's result sets, and the code below
        ' relies on indexes 0, 1 and 2 for filling and binding.
        dt = New DataTable
        dt.TableName = "GroupNames"
        ' Column order must match the reader's column order, because rows are filled positionally
        ' through ItemArray.
        dt.Columns.Add(New DataColumn("groupName", GetType(System.String)))
        dt.AcceptChanges()
        ds.Tables.Add(dt)

        dt = New DataTable
        dt.TableName = "activitycounttotals"
        dt.Columns.Add(New DataColumn("activityType", GetType(System.String)))
        dt.Columns.Add(New DataColumn("activityCount", GetType(System.Int32)))
        dt.AcceptChanges()
        ds.Tables.Add(dt)

        dt = New DataTable
        dt.TableName = "groupbreakdown"
        dt.Columns.Add(New DataColumn("groupid", GetType(System.Int32)))
        dt.Columns.Add(New DataColumn("groupname", GetType(System.String)))
        dt.Columns.Add(New DataColumn("activityType", GetType(System.String)))
        dt.Columns.Add(New DataColumn("activityCount", GetType(System.Int32)))
        dt.AcceptChanges()
        ds.Tables.Add(dt)

        Dim cn As New SqlClient.SqlConnection(CONNECTIONSTRING)
        Dim cmd As New SqlClient.SqlCommand
        Dim dr1 As SqlClient.SqlDataReader = Nothing
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = cn

        cmd.CommandText = "r_groupactivitysummary"

        'parameters
        cmd.Parameters.Add(New SqlClient.SqlParameter("@fk_Group", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@StartDate", SqlDbType.DateTime, 8))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@EndDate", SqlDbType.DateTime, 8))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@SessionID", SqlDbType.VarChar, 36))
        cmd.Parameters.Add(New SqlClient.SqlParameter("@IsAllGroups", SqlDbType.Bit, 1))

        With cmd.Parameters
            .Item(0).Value = GROUPTOGET
            .Item(1).Value = STARTDATE
            .Item(2).Value = ENDDATE
            .Item(3).Value = FK_USER
            .Item(4).Value = SESSIONID
            .Item(5).Value = IsAllGroups
        End With

        Try
            cn.Open()
            ' With CloseConnection, closing the reader also closes the connection.
            dr1 = cmd.ExecuteReader(CommandBehavior.CloseConnection)


            dt = ds.Tables(0)
            ' If a result set is empty, its table simply stays empty and the loop is skipped.
            If dr1.HasRows Then
                While dr1.Read
                    dr = dt.NewRow
                    ' In VB, rowItems(0) declares one element, and GetValues copies only as many
                    ' columns as the array holds. Any extra columns from the procedure are
                    ' therefore ignored.
                    Dim rowItems(0) As Object
                    dr1.GetValues(rowItems)
                    dr.ItemArray = rowItems
                    dt.Rows.Add(dr)
                    rowItems = Nothing
                End While
            End If
            dt.AcceptChanges()

            ' This moves the reader to the second result set, which assumes the procedure always
            ' returns its sets in the order names, totals, breakdown.
            dr1.NextResult()
            dt = ds.Tables(1)
            If dr1.HasRows Then
                While dr1.Read
                    dr = dt.NewRow
                    ' Declares two slots, for activityType and activityCount.
                    Dim rowItems(1) As Object
                    dr1.GetValues(rowItems)
                    dr.ItemArray = rowItems
                    dt.Rows.Add(dr)
                    rowItems = Nothing
                End While
            End If
            dt.AcceptChanges()

            dr1.NextResult()
            dt = ds.Tables(2)
            If dr1.HasRows Then
                While dr1.Read
                    dr = dt.NewRow
                    ' Declares four slots, for groupid, groupname, activityType and activityCount.
                    Dim rowItems(3) As Object
                    dr1.GetValues(rowItems)
                    dr.ItemArray = rowItems
                    dt.Rows.Add(dr)
                    rowItems = Nothing
                End While
            End If
            dt.AcceptChanges()
            dr1.Close()
        Finally
            ' There is no Catch block, so a database error still leaves ReportStart. The Finally
            ' block only makes sure the reader and connection are closed on that path.
            If (dr1 IsNot Nothing) AndAlso (dr1.IsClosed = False) Then
                dr1.Close()
            End If

            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try

        Me.DataSource = ds

        'make dummy table
        dt = New DataTable
        dt.TableName = "junk"
        dt.Columns.Add(New DataColumn("junkcolumn", GetType(System.String)))
        dr = dt.NewRow
        dr(0) = "junk"
        dt.Rows.Add(dr)
        ds.Tables.Add(dt)

        ' Index 3 is the dummy table because it was added after the three query tables.
        Me.DataMember = ds.Tables(3).TableName

        'pass the dataset

        Dim acreport As ActiveReport = New groupActivitySummaryHeader
        acreport.DataSource = ds
        acreport.DataMember = ds.Tables(0).TableName
        Me.SubReport1.Report = acreport

        ' Example: with IsAllGroups set to True, slot 2 shows the totals table, a page break
        ' follows, and slot 3 shows the per-group breakdown. With False, slot 2 gets no report,
        ' the page break is disabled, and only the names and the breakdown print.
        If IsAllGroups = True Then

            acreport = New groupActivitySummaryTotalsHeaderReport
            acreport.DataSource = ds
            acreport.DataMember = ds.Tables(1).TableName
            Me.SubReport2.Report = acreport
            PageBreak1.Enabled = True

            acreport = New groupActivitySummaryReport
            acreport.DataSource = ds
            acreport.DataMember = ds.Tables(2).TableName
            Me.SubReport3.Report = acreport
        Else
            acreport = New groupActivitySummaryReport
            acreport.DataSource = ds
            acreport.DataMember = ds.Tables(2).TableName
            Me.SubReport3.Report = acreport

            PageBreak1.Enabled = False

        End If

    End Sub


End Class
