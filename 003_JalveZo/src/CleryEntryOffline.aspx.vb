Option Explicit On

Imports System.Data
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports JalteNor


Partial Public Class CleryEntryOffline
    Inherits System.Web.UI.Page

    Private _reportId As Guid
    Private _cleryIncidentId As Integer
    Private WithEvents MPR As MasterPageReportOffline

    Public Sub New()
        AddHandler Me.Load, AddressOf Page_Load
    End Sub

    ''' <summary>
    ''' Joined to Load in the constructor: binds the report master and the report id, and starts
    ''' the hidden-field data on first load.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MPR = CType(Me.Master, MasterPageReportOffline)
        MPR.GetScreenPermission()
        _reportId = New Guid(Request.Params("reportid"))
        If Not IsPostBack Then
            MakeInitialXML()
        End If
    End Sub

    'Disable the Add button until page has finished loading
    Private Sub Page_PreRenderComplete(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRenderComplete

        MPR.ReportToolBar.ButtonVisibility(ReportToolBarOffline.ToolBarButton.New, False)
        MPR.ReportToolBar.ButtonVisibility(ReportToolBarOffline.ToolBarButton.Finish, False)
    End Sub
    Private Sub CleryEntry_PreRenderComplete(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRenderComplete
        MPR.ReportToolBar.ButtonVisibility(ReportToolBarOffline.ToolBarButton.Save, True)
    End Sub

    Private Sub MPR_ReportSave() Handles MPR.ReportSave, MPR.SideButtonSaveClick
        InsertCleryIncident()
    End Sub

    ''' <summary>
    ''' Saves the location and hate-crime bias flags for the current report as a new Clery incident.
    ''' </summary>
    Private Sub InsertCleryIncident()


        Dim cmdInsertCleryIncident As New SqlCommand
        Dim sqlConnection As New System.Data.SqlClient.SqlConnection(CStr(Application("SQLConnectionString")))

        With cmdInsertCleryIncident
            .Connection = sqlConnection
            .CommandType = CommandType.StoredProcedure
            .CommandText = "ReportCleryIncidentInsert"


            .Parameters.Add("@fk_User", SqlDbType.Int, 4)
            .Parameters.Add("@fk_Report", SqlDbType.UniqueIdentifier, 16)
            .Parameters.Add("@IsRaceRelated", SqlDbType.Bit, 1)
            .Parameters.Add("@IsSexualOrientRelated", SqlDbType.Bit, 1)
            .Parameters.Add("@IsGenderRelated", SqlDbType.Bit, 1)
            .Parameters.Add("@IsEthnicityRelated", SqlDbType.Bit, 1)
            .Parameters.Add("@IsReligionRelated", SqlDbType.Bit, 1)
            .Parameters.Add("@IsDisabilityRelated", SqlDbType.Bit, 1)
            .Parameters.Add("@IsStudentHousing", SqlDbType.Bit, 1)
            .Parameters.Add("@LocationCode", SqlDbType.Int, 4)
            .Parameters.Add("@IsOther", SqlDbType.Bit, 1)

            ' Values are set by position, so these indexes must follow the order of the Add calls
            ' above.
            .Parameters(0).Value = Session("userguid")
            .Parameters(1).Value = _reportId
            .Parameters(2).Value = cbRace.Checked
            .Parameters(3).Value = cbSexOrient.Checked
            .Parameters(4).Value = cbGender.Checked
            .Parameters(5).Value = cbEthnicity.Checked
            .Parameters(6).Value = cbReligion.Checked
            .Parameters(7).Value = cbDisability.Checked
            ' Housing and Other are sent only for location "1"; for any other location those two
            ' parameters are left without a value.
            If ddLocationType.SelectedValue = "1" Then
                .Parameters(8).Value = cbIsStudentHousing.Checked
                .Parameters(10).Value = cbOther.Checked
            End If
            ' The selected value is text sent to an Int parameter, so it must be numeric when the
            ' command runs.
            .Parameters(9).Value = ddLocationType.SelectedValue


            Try
                sqlConnection.Open()
                ' The new incident id is kept in ViewState so later postbacks can read it; it is
                ' Nothing if the procedure returns no rows.
                ViewState("cleryincidentid") = .ExecuteScalar()
            Finally
                If sqlConnection.State = ConnectionState.Open Then
                    sqlConnection.Close()
                End If
            End Try
        End With

    End Sub
    ''' <summary>
    ''' Replaces any existing hidden-field data with an empty skeleton.
    ''' </summary>
    Private Sub MakeInitialXML()
        'Build our XML for the various controls that need to keep track of data over several post back

        hdnXML.Value = "<Clerydata><NoClery></NoClery><YesClery></YesClery><LocationData Id= """" ></LocationData><IsStudentHousing></IsStudentHousing><Other></Other><Race></Race><Gender></Gender><Religion></Religion><SexualOrientation></SexualOrientation><Ethinicity></Ethinicity><Disability></Disability><CrimeList></CrimeList><OffenderList></OffenderList><TotalOffences><AlcoholOffence><Arrested></Arrested><Referred></Referred></AlcoholOffence><DrugOffence><Arrested></Arrested><Referred></Referred></DrugOffence><WeaponOffence><Arrested></Arrested><Referred></Referred></WeaponOffence></TotalOffences><MarkCleryInformation></MarkCleryInformation></Clerydata>"

    End Sub

End Class
