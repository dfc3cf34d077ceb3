' Shows an existing dispatch call report. On the first request it reads the report's stored fields
' through a stored procedure, fills the labels, the location control and the reported-time
' control, and then unlocks them for editing. The report id and group id come from the query
' string on that first request and are kept in ViewState, so later postbacks and PreRender can
' reuse them. PreRender re-applies the id and group to the location control. On the first request
' only, it also registers client scripts for focus and an optional refresh of the parent window.
Imports System.Data.SqlClient
Imports System.Web.UI

Public Class DispatchCallReportMain
    Inherits BasePage
    ''' <summary>
    ''' Page_Load sets this connection's string, and LoadExistingDispatchCallReport opens and closes
    ''' it.
    ''' </summary>
    Dim SqlConnection1 As New SqlConnection
    Dim MPR As MasterPageReport
    Private _refNumberEditable As Boolean

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MPR = Me.Master

        PeterBlum.PetersDatePackage.Globals.Page.Licensing = "YOUR-LICENSE-KEY"
        SqlConnection1.ConnectionString = Application("SQLConnectionString")

        Me.Location1.TableName = "location"
        Me.Location1.IsRequired = True

        ' These values are set on every request, including postbacks, and PreRender later replaces
        ' them.
        Me.Location1.ReportID = Request.Params("reportid")

        Me.Location1.GroupID = CType(Request.Params("groupid"), Integer)

        If Not IsPostBack Then
            ' The id is stored as a Guid, and later reads turn it back with ToString. A query
            ' value that is not a valid Guid throws here on the first request.
            Me.ViewState.Add("reportid", New Guid(Request.Params("reportid")))
            Me.ViewState.Add("groupid", Request.Params("groupid"))
            Call LoadExistingDispatchCallReport()

            controlsreadonly(False)
        End If
    End Sub

    ''' <summary>
    ''' True locks and False unlocks the report menu and all three input controls together.
    ''' </summary>
    Private Sub controlsreadonly(ByVal value As Boolean)

        Dim MP As MasterPageReport = CType(Master, MasterPageReport)

        MP.ReportMenu.IsReadOnly = value

        Location1.IsReadOnly = value
        tmReported.IsReadOnly = value
        dtReported.IsReadOnly = value

    End Sub

    Private Sub LoadExistingDispatchCallReport()
        Dim sqlcommand1 As New SqlCommand
        sqlcommand1.CommandText = "dbo.[DispatchCallReportGet]"
        sqlcommand1.CommandType = Data.CommandType.StoredProcedure
        sqlcommand1.Connection = SqlConnection1

        sqlcommand1.Parameters.Add(New SqlParameter("@fk_User", Data.SqlDbType.Int, 4))
        sqlcommand1.Parameters.Add(New SqlParameter("@pk_Report", Data.SqlDbType.UniqueIdentifier, 16))
        sqlcommand1.Parameters(0).Value = Session("userguid")
        sqlcommand1.Parameters(1).Value = New Guid(Me.ViewState("reportid").ToString)

        Dim DataReader1 As SqlDataReader

        DataReader1 = Nothing

        Try 'to open the connection
            SqlConnection1.Open()

            ' CloseConnection ties the connection to the reader, so closing the reader at the end
            ' of the Try also closes SqlConnection1.
            DataReader1 = sqlcommand1.ExecuteReader(CommandBehavior.CloseConnection) 'Load the report parameters
            DataReader1.Read()

            lbl_RecordDate.Text = ZENMERELTimeFormat.formatZENMERELDateTime(DataReader1(1), False)   'Created date

            ' When the column is DBNull, the control keeps its default value instead of being
            ' assigned.
            If DataReader1(3) IsNot System.DBNull.Value Then
                Location1.SelectedValue = DataReader1(3)
            End If

            lbl_Recorder.Text = DataReader1(6) 'Created by
            lbl_InternalTracking.Text = DataReader1(4) 'Tracking number

            MPR.ReportStatus = DataReader1(5)   'Load the report status, which will take care of setting the report footer

            If DataReader1(7) IsNot System.DBNull.Value Then
                tmReported.xDateTime = CDate(DataReader1(7)) 'Call reported time
            End If

            DataReader1.Close() 'Close data reader

        Finally
            ' This runs when an exception is thrown between opening and closing. The state checks
            ' avoid closing twice on the normal path.
            If Not DataReader1 Is Nothing AndAlso Not DataReader1.IsClosed Then DataReader1.Close()

            If SqlConnection1.State = System.Data.ConnectionState.Open Then
                SqlConnection1.Close()
            End If

        End Try

    End Sub

    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.PreRender
        Dim MP As MasterPageReport = CType(Master, MasterPageReport)

        Me.Location1.ReportID = Me.ViewState("reportid").ToString
        ' The group id now comes from the master page rather than from the query string.
        Me.Location1.GroupID = MP.ReportGroupID
        If Not IsPostBack Then
            Page.ClientScript.RegisterStartupScript(GetType(String), "Startup", "<script Language='javascript'>setfocus('tbReferenceNumber');</script>")
            'refresh the parent window if needed
            If Request.Params("refreshp") IsNot Nothing Then
                ' The comparison ignores case, so "y" or "Y" both trigger the refresh. The
                ' registration check stops the same key from being added twice.
                If Request.Params("refreshp").ToString.ToUpper = "Y" Then
                    If Not ClientScript.IsStartupScriptRegistered("refresh") Then
                        ClientScript.RegisterStartupScript(GetType(String), "refresh", "<script language=javascript>onLoad=refreshchildparent();</script>")
                    End If
                End If
            End If
        End If

    End Sub

End Class
