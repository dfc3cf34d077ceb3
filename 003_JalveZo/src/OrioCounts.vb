' Builds the ORIO counts report when ActiveReports raises DataInitialize. The handler first embeds
' a Header subreport, then runs the r_ORIOCounts stored procedure with this object's property
' values. It copies three columns of each result row into an in-memory table and binds either that
' table or a sorted view of it. The caller must set every property before the report runs, because
' the handler reads them all there. NoGroupGrouping and NoUserGrouping hide the matching group
' sections and pick the sort order, while USERTOGET and FK_Group decide whether the footers
' appear.
Imports System
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document
Imports System.Data
Imports System.Data.SqlClient
Imports log4net
Public Class OrioCounts

    Public Sub New()
        MyBase.New()
        InitializeReport()
    End Sub

    ''' <summary>
    ''' The date range is sent to the stored procedure and is also handed to the header subreport.
    ''' </summary>
    Private _startdate As DateTime
    Public Property STARTDATE() As DateTime
        Get
            Return _startdate
        End Get
        Set(ByVal Value As DateTime)
            _startdate = Value
        End Set
    End Property

    Private _enddate As DateTime
    Public Property ENDDATE() As DateTime
        Get
            Return _enddate
        End Get
        Set(ByVal Value As DateTime)
            _enddate = Value
        End Set
    End Property

    Private _fkuser As Integer
    Public Property FK_USER() As Integer
        Get
            Return _fkuser
        End Get
        Set(ByVal Value As Integer)
            _fkuser = Value
        End Set
    End Property

    Private _fkgroup As Integer
    Public Property FK_Group() As Integer
        Get
            Return _fkgroup
        End Get
        Set(ByVal Value As Integer)
            _fkgroup = Value
        End Set
    End Property

    Private _usertoget As Integer
    Public Property USERTOGET() As Integer
        Get
            Return _usertoget
        End Get
        Set(ByVal Value As Integer)
            _usertoget = Value
        End Set
    End Property

    Private _sessionid As String
    Public Property SESSIONID() As String
        Get
            Return _sessionid
        End Get
        Set(ByVal Value As String)
            _sessionid = Value
        End Set
    End Property

    Private _connectionstring As String
    Public Property CONNECTIONSTRING() As String
        Get
            Return _connectionstring
        End Get
        Set(ByVal Value As String)
            _connectionstring = Value
        End Set
    End Property

    Private _username As String
    Public Property UserName() As String
        Get
            Return _username
        End Get
        Set(ByVal Value As String)
            _username = Value
        End Set
    End Property

    ''' <summary>
    ''' Both flags default to False. If both are set, both branches in DataInitialize run, so both
    ''' group sections are hidden and the GroupName-sorted view is the one left as DataSource.
    ''' </summary>
    Private _nogroupgrouping As Boolean = False
    Public Property NoGroupGrouping() As Boolean
        Get
            Return _nogroupgrouping
        End Get
        Set(ByVal Value As Boolean)
            _nogroupgrouping = Value
        End Set
    End Property

    Private _nousergrouping As Boolean = False
    Public Property NoUserGrouping() As Boolean
        Get
            Return _nousergrouping
        End Get
        Set(ByVal Value As Boolean)
            _nousergrouping = Value
        End Set
    End Property

    ''' <summary>
    ''' Runs before ActiveReports reads any data, so the header, the data source and the section
    ''' visibility must all be settled here.
    ''' </summary>
    Private Sub OrioCounts_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DataInitialize


        populateHeader()

        ' The handler fills these columns by position from reader columns 0 to 2, so the procedure
        ' must return them in the order ReportType, GroupName, OfficerName.
        Dim dt As New DataTable
        dt.Columns.Add(New DataColumn("ReportType", GetType(String)))
        dt.Columns.Add(New DataColumn("GroupName", GetType(String)))
        dt.Columns.Add(New DataColumn("OfficerName", GetType(String)))

        Dim aRow As DataRow

        Dim cn As New SqlConnection(CONNECTIONSTRING)

        Dim cmd As New SqlCommand
        cmd.CommandType = CommandType.StoredProcedure
        cmd.CommandText = "r_ORIOCounts"

        cmd.Connection = cn

        ' The values are assigned by index a few lines below, so this Add order must stay in step
        ' with those assignments.
        cmd.Parameters.Add(New SqlParameter("@fk_UserToGet", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@StartDate", SqlDbType.DateTime, 8))
        cmd.Parameters.Add(New SqlParameter("@EndDate", SqlDbType.DateTime, 8))
        cmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@SessionID", SqlDbType.VarChar, 36))
        cmd.Parameters.Add(New SqlParameter("@fk_Group", SqlDbType.Int, 4))

        With cmd.Parameters
            .Item(0).Value = USERTOGET
            .Item(1).Value = STARTDATE
            .Item(2).Value = ENDDATE
            .Item(3).Value = FK_USER
            .Item(4).Value = SESSIONID
            .Item(5).Value = FK_Group

        End With

        Dim dr As SqlDataReader = Nothing

        Try
            cn.Open()
            ' CloseConnection makes closing the reader close cn as well.
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            While dr.Read
                aRow = dt.NewRow
                aRow(0) = dr.Item(0)
                aRow(1) = dr.Item(1)
                aRow(2) = dr.Item(2)
                dt.Rows.Add(aRow)
            End While

            dr.Close()

        Finally
            ' Runs even when Open or Read throws. The state checks close only what is still open,
            ' since a normal run has already closed both through the reader.
            If Not dr Is Nothing AndAlso Not dr.IsClosed Then dr.Close()
            If cn.State = ConnectionState.Open Then cn.Close()
        End Try

        ' Marks the added rows as unchanged; this does not alter what the report prints.
        dt.AcceptChanges()

        If _nogroupgrouping OrElse _nousergrouping Then
            If _nogroupgrouping Then
                gh_Group.Visible = False
                ' Clearing DataField stops the header from breaking on a field value, so all rows
                ' fall into one group.
                gh_Group.DataField = String.Empty
                gf_Group.Visible = False

                Dim myView As DataView
                myView = New DataView(dt)
                With myView
                    ' With group grouping off, rows are ordered by officer instead, then by report
                    ' type.
                    .Sort = "OfficerName ASC, ReportType"
                End With

                DataSource = myView
            End If

            If _nousergrouping Then
                gh_Officer.Visible = False
                gh_Officer.DataField = String.Empty
                gf_Officer.Visible = False

                Dim myView As DataView
                myView = New DataView(dt)
                With myView
                    ' With officer grouping off, rows are ordered by group name, then by report
                    ' type.
                    .Sort = "GroupName ASC, ReportType ASC"
                End With

                DataSource = myView
            End If
        Else
            ' With both flags False, the raw table is bound in procedure order, and the group
            ' headers break on whatever DataField the designer set.
            DataSource = dt
            DataMember = dt.TableName
        End If

        ' ActiveReports measures margins in inches, so this sets a half-inch margin on every side.
        PageSettings.Margins.Left = 0.5F
        PageSettings.Margins.Right = 0.5F
        PageSettings.Margins.Top = 0.5F
        PageSettings.Margins.Bottom = 0.5F

        populatefooter()

        ' The officer footer shows only when USERTOGET is -1 and NoUserGrouping is not set.
        If USERTOGET = -1 AndAlso Not _nousergrouping Then
            gf_Officer.Visible = True
        Else
            gf_Officer.Visible = False
        End If

        ' Same rule for the group footer: shown only when FK_Group is -1 and NoGroupGrouping is not
        ' set.
        If FK_Group = -1 AndAlso Not _nogroupgrouping Then
            gf_Group.Visible = True
        Else
            gf_Group.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' If UserName is Nothing, VB's &amp; treats it as empty, so the footer shows only the prefix
    ''' text.
    ''' </summary>
    Private Sub populatefooter()
        Dim tb_footer_str As String = "Report generated by " & UserName
        tb_Footer.Text = tb_footer_str
    End Sub

    ''' <summary>
    ''' Passes the connection string, the date range, a fixed suffix and an image file name to a new
    ''' Header report, then places it in sub_Header. ReportType is left as Nothing.
    ''' </summary>
    Private Sub populateHeader()
        Dim mysubreport_Header As New Header
        mysubreport_Header.ReportType = Nothing
        mysubreport_Header.ConnectionString = CONNECTIONSTRING
        mysubreport_Header.Suffix = "ORIO Report Counts"
        mysubreport_Header.STARTDATE = STARTDATE
        mysubreport_Header.ENDDATE = ENDDATE
        mysubreport_Header.Image = "oriosGFX.jpg"
        Me.sub_Header.Report = mysubreport_Header

    End Sub

    Private Sub Detail_Format(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Detail.Format

    End Sub
End Class
