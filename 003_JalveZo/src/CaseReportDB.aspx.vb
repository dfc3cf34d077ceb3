' Holds page methods that write case-report data through SQL Server, using the connection string
' kept in application state and the user value kept in session. ReportMarkCompleted calls one
' stored procedure for a single report. MPR_ReportSave runs the case-report update and then the
' five report-creation steps, in a fixed order.
Imports System
Imports System.Data
Imports System.Data.SqlTypes
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Net.Mail


Imports ComponentArt.Web.UI
Imports Telerik.Web.UI
Imports System.Drawing
Imports System.Web.UI.HtmlControls

Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Web
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Web.CrystalReportViewer

Imports ActiveReports.Web
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Export.Pdf
Imports System.Web.Services.Protocols
Imports obout_SlideMenu3_Pro_Net.Menu
Imports Keyoti.RapidSpell
Imports System.Math
Imports Telerik.Web.UI.ComboBoxItem
Imports System.Data.SqlClient
Imports Telerik.Web.UI.RadComboBoxItem

Partial Class CaseReportMainOffline
    Inherits System.Web.UI.Page


#Region "Methods"

    ''' <summary>
    ''' reportid must be a GUID string: New Guid throws before the connection is opened if it is
    ''' malformed or Nothing.
    ''' </summary>
    Public Sub ReportMarkCompleted(ByVal reportid As String)
        Dim MyConnection As New SqlClient.SqlConnection(Page.Application("SQLConnectionString"))
        ' Create Instance of Command Object
        Dim MyCommand As SqlClient.SqlCommand

        MyCommand = New SqlClient.SqlCommand

        With MyCommand
            '
            ' Specify the query you want to run
            '
            .CommandText = "dbo.[ReportMarkCompleted]"
            .CommandType = CommandType.StoredProcedure

            ' Specify the connection name
            ' Use this command object
            .Connection = MyConnection
            '
            ' Specify value of Input parameter
            '
            .Parameters.Add(New SqlClient.SqlParameter("@fk_User", SqlDbType.Int, 4))
            .Parameters.Add(New SqlClient.SqlParameter("@pk_Report", SqlDbType.UniqueIdentifier, 16))
            .Parameters.Add(New SqlClient.SqlParameter("@RecordDate", SqlDbType.DateTime, 8))

            ' Values are set by index, so these three assignments must match the order of the
            ' Parameters.Add calls above.
            .Parameters(0).Value = Page.Session("userguid")
            .Parameters(1).Value = New Guid(reportid)
            .Parameters(2).Value = ZENMERELGlobals.GetClientDate()
            Try
                MyConnection.Open()        ' Open Connection
                .ExecuteNonQuery()       ' Execute Query
                MyConnection.Close()       ' Close Connection
            Finally
                If MyConnection.State = ConnectionState.Open Then
                    MyConnection.Close()
                End If
            End Try

        End With

    End Sub

    ''' <summary>
    ''' This method has no exception handling, so an exception in any step skips every step after
    ''' it.
    ''' </summary>
    Private Sub MPR_ReportSave()
        UpdateCaseReport()
        CreateNewAlarmReport()
        CreateNewDamageReport()
        CreateNewFireReport()
        CreateNewInjuryReport()
        CreateNewTheftReport()
    End Sub

#End Region

End Class
