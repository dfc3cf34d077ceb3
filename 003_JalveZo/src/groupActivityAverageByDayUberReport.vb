''' <summary>
''' Builds a group activity report from one stored procedure call and lays its results out through
''' subreports. The caller sets the date range, group, user, session, connection string and
''' all-groups flag through the properties before running the report. At ReportStart, the three
''' result sets are read in order into a three-table DataSet. The main report and its subreports are
''' then bound to that DataSet. The all-groups flag decides whether the totals subreport and the
''' header page break are used.
''' </summary>
Public Class groupActivityAverageByDayUberReport
    Inherits DataDynamics.ActiveReports.ActiveReport

    ''' <summary>
    ''' These backing fields are read only in the ReportStart handler, so each one must be set
    ''' before the report runs. Later changes have no effect on data that has already been fetched.
    ''' </summary>
    Private _startdate As Date
    Private _enddate As Date
    Private _grouptoget As Integer
    Private _fkuser As Integer
    Private _sessionid As String
    Private _connectionstring As String
    ''' <summary>
    ''' Starts as False, so unless the caller sets IsAllGroups the report uses the single-group
    ''' layout with no totals subreport and no header page break.
    ''' </summary>
    Private _isallgroups As Boolean = False

    Public Sub New()
        MyBase.New()
        InitializeReport()
    End Sub

#Region "ActiveReports Designer generated code"
    ''' <summary>
    ''' These section and control fields stay Nothing until InitializeReport assigns them from the
    ''' loaded layout, so the constructor must call it before any handler touches them.
    ''' </summary>
    Private WithEvents ReportHeader As DataDynamics.ActiveReports.ReportHeader = Nothing
    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader = Nothing
    Private WithEvents GroupHeader1 As DataDynamics.ActiveReports.GroupHeader = Nothing
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail = Nothing
    Private WithEvents GroupFooter1 As DataDynamics.ActiveReports.GroupFooter = Nothing
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter = Nothing
    Private WithEvents ReportFooter As DataDynamics.ActiveReports.ReportFooter = Nothing
    Private SubReport1 As DataDynamics.ActiveReports.SubReport = Nothing
    Private SubReport2 As DataDynamics.ActiveReports.SubReport = Nothing
    Private Label1 As DataDynamics.ActiveReports.Label = Nothing
    Private PageBreak1 As DataDynamics.ActiveReports.PageBreak = Nothing
    Private lblGroupName As DataDynamics.ActiveReports.Label = Nothing
    Private SubReport3 As DataDynamics.ActiveReports.SubReport = Nothing
    Private Line1 As DataDynamics.ActiveReports.Line = Nothing
    Private lblPage As DataDynamics.ActiveReports.Label = Nothing
    Private txtPageNumber As DataDynamics.ActiveReports.TextBox = Nothing
    Private Label2 As DataDynamics.ActiveReports.Label = Nothing
    Private txtPageCount As DataDynamics.ActiveReports.TextBox = Nothing
    Private tbUberFooter As DataDynamics.ActiveReports.TextBox = Nothing

    Public Property STARTDATE() As Date
        Get
            Return _startdate
        End Get
        Set(ByVal value As Date)
            _startdate = value
        End Set
    End Property

    Public Property ENDDATE() As Date
        Get
            Return _enddate
        End Get
        Set(ByVal value As Date)
            _enddate = value
        End Set
    End Property

    Public Property GROUPTOGET() As Integer
        Get
            Return _grouptoget
        End Get
        Set(ByVal value As Integer)
            _grouptoget = value
        End Set
    End Property

    Public Property FK_USER() As Integer
        Get
            Return _fkuser
        End Get
        Set(ByVal value As Integer)
            _fkuser = value
        End Set
    End Property

    Public Property CONNECTIONSTRING() As String
        Get
            Return _connectionstring
        End Get
        Set(ByVal value As String)
            _connectionstring = value
        End Set
    End Property

    Public Property SESSIONID() As String
        Get
            Return _sessionid
        End Get
        Set(ByVal value As String)
            _sessionid = value
        End Set
    End Property

    Public Property IsAllGroups() As Boolean
        Get
            Return _isallgroups
        End Get
        Set(ByVal value As Boolean)
            _isallgroups = value
        End Set
    End Property

    Public Sub InitializeReport()
        ' The layout is read from an embedded resource with this exact name, so renaming the .rpx
        ' file or the root namespace breaks loading at construction.
        Me.LoadLayout(Me.GetType(), "JalveZo.groupActivityAverageByDayUberReport.rpx")
        Me.ReportHeader = CType(Me.Sections("ReportHeader"), DataDynamics.ActiveReports.ReportHeader)
        Me.PageHeader = CType(Me.Sections("PageHeader"), DataDynamics.ActiveReports.PageHeader)
        Me.GroupHeader1 = CType(Me.Sections("GroupHeader1"), DataDynamics.ActiveReports.GroupHeader)
        Me.Detail = CType(Me.Sections("Detail"), DataDynamics.ActiveReports.Detail)
        Me.GroupFooter1 = CType(Me.Sections("GroupFooter1"), DataDynamics.ActiveReports.GroupFooter)
        Me.PageFooter = CType(Me.Sections("PageFooter"), DataDynamics.ActiveReports.PageFooter)
        Me.ReportFooter = CType(Me.Sections("ReportFooter"), DataDynamics.ActiveReports.ReportFooter)
        ' Controls are taken by their position in each section, so they must match the order in
        ' the .rpx file. If the layout is reordered, a field binds to the wrong control, or the
        ' cast throws InvalidCastException when the types differ.
        Me.SubReport1 = CType(Me.ReportHeader.Controls(0), DataDynamics.ActiveReports.SubReport)
        Me.SubReport2 = CType(Me.ReportHeader.Controls(1), DataDynamics.ActiveReports.SubReport)
        Me.Label1 = CType(Me.ReportHeader.Controls(2), DataDynamics.ActiveReports.Label)
        Me.PageBreak1 = CType(Me.ReportHeader.Controls(3), DataDynamics.ActiveReports.PageBreak)
        Me.lblGroupName = CType(Me.GroupHeader1.Controls(0), DataDynamics.ActiveReports.Label)
        Me.SubReport3 = CType(Me.Detail.Controls(0), DataDynamics.ActiveReports.SubReport)
        Me.Line1 = CType(Me.GroupFooter1.Controls(0), DataDynamics.ActiveReports.Line)
        Me.lblPage = CType(Me.PageFooter.Controls(0), DataDynamics.ActiveReports.Label)
        Me.txtPageNumber = CType(Me.PageFooter.Controls(1), DataDynamics.ActiveReports.TextBox)
        Me.Label2 = CType(Me.PageFooter.Controls(2), DataDynamics.ActiveReports.Label)
        Me.txtPageCount = CType(Me.PageFooter.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.tbUberFooter = CType(Me.PageFooter.Controls(4), DataDynamics.ActiveReports.TextBox)
    End Sub
#End Region

#Region "Event Handlers"

    ''' <summary>
    ''' ReportStart fires before ActiveReports reads any data, so the DataSource and DataMember
    ''' values assigned here are the ones the report and its subreports use.
    ''' </summary>
    Private Sub groupActivityAverageByDayUberReport_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ReportStart
        Dim ds As New DataSet
        Dim tbl As New DataTable
        Dim rw As DataRow
        'create the column for groupnames
        tbl = New DataTable
        tbl.TableName = "GroupNames"
        tbl.Columns.Add(New DataColumn("groupName", GetType(System.String)))
        tbl.AcceptChanges()
        ds.Tables.Add(tbl)
        'create the activitycounttotals table
        tbl = New DataTable
        tbl.TableName = "activitycounttotals"
        tbl.Columns.Add(New DataColumn("activityType", GetType(System.String)))
        tbl.Columns.Add(New DataColumn("activityCount", GetType(System.Int32)))
        tbl.AcceptChanges()
        ds.Tables.Add(tbl)

        'create the table for group totals
        tbl = New DataTable
        tbl.TableName = "groupbreakdown"
        tbl.Columns.Add(New DataColumn("groupid", GetType(System.Int32)))
        tbl.Columns.Add(New DataColumn("groupname", GetType(System.String)))
        tbl.Columns.Add(New DataColumn("activityType", GetType(System.String)))
        tbl.Columns.Add(New DataColumn("activityCount", GetType(System.Int32)))
        tbl.AcceptChanges()
        ds.Tables.Add(tbl)

        'Now, fill the dataset
        Dim cn As New SqlClient.SqlConnection(CONNECTIONSTRING)
        Dim sqlComm As New SqlClient.SqlCommand
        sqlComm.CommandType = CommandType.StoredProcedure
        sqlComm.Connection = cn
        sqlComm.CommandText = "r_groupactivityaveragebyday"

        ' Values are assigned below by index Item(0) to Item(5), so the order of these Add calls
        ' must stay in step with that assignment block.
        sqlComm.Parameters.Add(New SqlClient.SqlParameter("@fk_Group", SqlDbType.Int, 4))
        sqlComm.Parameters.Add(New SqlClient.SqlParameter("@StartDate", SqlDbType.DateTime, 8))
        sqlComm.Parameters.Add(New SqlClient.SqlParameter("@EndDate", SqlDbType.DateTime, 8))
        sqlComm.Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlComm.Parameters.Add(New SqlClient.SqlParameter("@SessionID", SqlDbType.VarChar, 36))
        sqlComm.Parameters.Add(New SqlClient.SqlParameter("@IsAllGroups", SqlDbType.Bit, 1))

        With sqlComm.Parameters
            .Item(0).Value = Me.GROUPTOGET
            .Item(1).Value = Me.STARTDATE
            .Item(2).Value = Me.ENDDATE
            .Item(3).Value = Me.FK_USER
            .Item(4).Value = Me.SESSIONID
            .Item(5).Value = Me.IsAllGroups
        End With

        Dim dr As SqlClient.SqlDataReader = Nothing

        Try
            cn.Open()
            ' CloseConnection makes closing the reader also close cn. The final dr.Close on the
            ' normal path therefore releases the connection too.
            dr = sqlComm.ExecuteReader(CommandBehavior.CloseConnection)
            tbl = ds.Tables(0)
            ' If a result set is empty, its table just stays empty, and NextResult still runs
            ' afterwards. As a result, later result sets still land in their own tables.
            If dr.HasRows Then
                Do While dr.Read
                    rw = tbl.NewRow
                    ' The array length sets how many values GetValues copies: one here, matching
                    ' the single groupName column. Any extra columns in the result set are left
                    ' out.
                    Dim row1(0) As Object
                    dr.GetValues(row1)
                    rw.ItemArray = row1
                    tbl.Rows.Add(rw)
                Loop
            End If
            tbl.AcceptChanges()

            ' This moves the reader to the second result set, which must happen before rows are
            ' read for Tables(1).
            dr.NextResult()

            tbl = ds.Tables(1)
            If dr.HasRows Then
                Do While dr.Read
                    rw = tbl.NewRow
                    ' Two slots match activityType and activityCount in activitycounttotals.
                    Dim row1(1) As Object
                    dr.GetValues(row1)
                    rw.ItemArray = row1
                    tbl.Rows.Add(rw)
                Loop
            End If
            tbl.AcceptChanges()

            dr.NextResult()

            tbl = ds.Tables(2)
            If dr.HasRows Then
                Do While dr.Read
                    rw = tbl.NewRow
                    ' Four slots match groupid, groupname, activityType and activityCount, in that
                    ' order, so the procedure's third result set must return its columns in the
                    ' same sequence.
                    Dim row1(3) As Object
                    dr.GetValues(row1)
                    rw.ItemArray = row1
                    tbl.Rows.Add(rw)
                Loop
            End If
            tbl.AcceptChanges()

            dr.Close()
        Finally
            ' Runs on failure too. dr is still Nothing if ExecuteReader threw, and cn may still be
            ' open if Open succeeded but execution failed, so each is checked before closing.
            If Not (dr Is Nothing) Then
                If Not dr.IsClosed Then
                    dr.Close()
                End If
            End If
            If cn.State = ConnectionState.Open Then cn.Close()
        End Try


        'OK, the dataset is filled.  Now set the report fields and the datasource
        Me.DataSource = ds
        ' The main report iterates over the GroupNames rows, while the detail and header content
        ' comes from the subreports bound below.
        Me.DataMember = ds.Tables(0).TableName

        'Set the subreports and source
        Dim rpt0 As New groupActivitySummaryHeader
        rpt0.DataSource = ds
        rpt0.DataMember = ds.Tables(0).TableName
        Me.SubReport1.Report = rpt0

        ' When True, SubReport2 shows the activitycounttotals table and a page break follows the
        ' header. When False, SubReport2 gets no report and the break is turned off. Both branches
        ' bind SubReport3 to groupbreakdown in the same way.
        If Me.IsAllGroups Then
            Dim rpt00 As New groupActivitySummaryTotalsHeaderReport
            rpt00.DataSource = ds
            rpt00.DataMember = ds.Tables(1).TableName
            Me.SubReport2.Report = rpt00

            Me.PageBreak1.Enabled = True

            Dim rpt1 As New groupActivityAverageByDayReport
            rpt1.DataSource = ds
            rpt1.DataMember = ds.Tables(2).TableName
            Me.SubReport3.Report = rpt1
        Else
            Dim rpt1 As New groupActivityAverageByDayReport
            rpt1.DataSource = ds
            rpt1.DataMember = ds.Tables(2).TableName
            Me.SubReport3.Report = rpt1
            Me.PageBreak1.Enabled = False
        End If

    End Sub
#End Region

End Class
