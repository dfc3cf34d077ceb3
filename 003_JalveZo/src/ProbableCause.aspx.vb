Imports System.Data
Imports System.Data.SqlClient
Imports porter_PetersDateTimeControl
Imports obout_ASPTreeView_2_NET.obout_ASPTreeView_2_NET
Imports JalteNor
Imports Keyoti.RapidSpell
Imports Telerik.Web.UI

''' <summary>
''' Lets a user view and save the probable-cause narrative for the report whose GUID arrives in
''' "reportid".
''' </summary>
Public Class ProbableCause
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' WithEvents lets the Handles clause below receive the master's save click. The field is set
    ''' in Page_Load, so the PreRender handlers depend on Load having run first.
    ''' </summary>
    Private WithEvents MPR As MasterPageReport

    Private Sub Page_PreRender(sender As Object, e As EventArgs) Handles Me.PreRender
        ' The save button is shown only when the master says the screen is editable.
        MPR.SideBtnSave.Visible = (Not MPR.IsScreenReadOnly)
    End Sub

    Protected Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load
        MPR = CType(Master, MasterPageReport)
        RapidSpellWebLauncher1.LicenseKey = "YOUR_RAPIDSPELL_LICENSE_KEY"
        ' Loading only on the first request keeps the user's edited text on postback instead of
        ' overwriting it with the stored value.
        If Not IsPostBack Then
            LoadData(Request.Params("reportid"))
        End If

    End Sub

    ''' <summary>
    ''' The save runs only when every validator on the page passes.
    ''' </summary>
    Private Sub MPR_SideButtonSaveClick() Handles MPR.SideButtonSaveClick
        Me.Page.Validate()
        If Me.Page.IsValid Then
            InsertIntakeInformation()
        End If
    End Sub

    ''' <summary>
    ''' This runs after PreRender, so these buttons stay hidden even if the toolbar made them
    ''' visible earlier.
    ''' </summary>
    Private Sub Page_PreRenderComplete(sender As Object, e As EventArgs) Handles Me.PreRenderComplete
        MPR.ReportToolBar.ButtonVisibility(ReportToolBar.Buttons.cmdBack, False)
        MPR.ReportToolBar.ButtonVisibility(ReportToolBar.Buttons.PreviewPDF, False)
        MPR.ReportToolBar.ButtonVisibility(ReportToolBar.Buttons.cmdComplete, False)
        MPR.ReportToolBar.ButtonVisibility(ReportToolBar.Buttons.AddComments, False)
        MPR.ReportToolBar.ButtonVisibility(ReportToolBar.Buttons.AuditTrail, False)
        MPR.ReportToolBar.ButtonVisibility(ReportToolBar.Buttons.Bookmark, False)
        MPR.ReportToolBar.ButtonVisibility(ReportToolBar.Buttons.Print, False)
        MPR.ReportToolBar.ButtonVisibility(ReportToolBar.Buttons.ShowCopiedFields, False)
        MPR.ReportToolBar.ButtonVisibility(ReportToolBar.Buttons.cmdCopy, False)
    End Sub

    ''' <summary>
    ''' Sends the report GUID and the narrative text to the insert-or-update procedure.
    ''' </summary>
    Private Sub InsertIntakeInformation()
        Dim SimpleCmd As New SqlCommand
        Dim SimpleConn As New SqlConnection(CStr(Application("SQLConnectionString")))

        SimpleCmd.CommandText = "dbo.[ArrestProbableCause_InsertUpdate]"
        SimpleCmd.CommandType = CommandType.StoredProcedure
        SimpleCmd.Connection = SimpleConn

        ' The parameters are later filled by index, so this order must match Item(0) and Item(1).
        SimpleCmd.Parameters.Add(New SqlParameter("@fk_ReportID", SqlDbType.UniqueIdentifier, 16))
        SimpleCmd.Parameters.Add(New SqlParameter("@txtProbableCause", SqlDbType.Text))

        With SimpleCmd.Parameters
            ' New Guid throws if "reportid" is missing or is not GUID text, and in that case
            ' nothing is saved.
            .Item(0).Value = New Guid(Request.Params("reportid"))
            .Item(1).Value = tbNarrativeEditBox.Text

        End With

        Try
            SimpleConn.Open()

            SimpleCmd.ExecuteNonQuery()

            SimpleConn.Close()
        Finally
            ' The connection is closed here only when an exception skipped the Close inside the
            ' Try.
            If SimpleConn.State = ConnectionState.Open Then
                SimpleConn.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Fills the narrative box from the first column of the first row returned for the given
    ''' report.
    ''' </summary>
    Private Sub LoadData(ByVal reportId As String)
        Dim Dr As SqlDataReader
        Dim SimpleCmd As New SqlCommand
        Dim SimpleConn As New SqlConnection(CStr(Application("SQLConnectionString")))

        SimpleCmd.CommandText = "dbo.[ArrestProbableCause_GetByReportID]"
        SimpleCmd.CommandType = CommandType.StoredProcedure
        SimpleCmd.Connection = SimpleConn

        SimpleCmd.Parameters.Add(New SqlParameter("@fk_ReportID", SqlDbType.UniqueIdentifier))

        With SimpleCmd.Parameters
            .Item(0).Value = New Guid(reportId)
        End With

        Try
            SimpleConn.Open()

            ' CloseConnection makes closing the reader also close the connection.
            Dr = SimpleCmd.ExecuteReader(CommandBehavior.CloseConnection)
            If Dr.HasRows Then
                Dr.Read()
                ' A NULL narrative leaves the text box as it is.
                If Dr(0) IsNot System.DBNull.Value Then
                    tbNarrativeEditBox.Text = Dr.GetString(0)
                End If
            End If
            Dr.Close()
        Finally
            ' Dr is still Nothing if Open or ExecuteReader threw, hence the null check before
            ' closing.
            If Dr IsNot Nothing AndAlso Dr.IsClosed = False Then Dr.Close()
            If SimpleConn.State = ConnectionState.Open Then SimpleConn.Close()

        End Try
    End Sub

End Class
