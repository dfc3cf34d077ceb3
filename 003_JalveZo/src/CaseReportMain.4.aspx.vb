#Region " Imports "

Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Drawing
Imports System.Data.Common


#End Region

Partial Public Class CaseReportMain
    Inherits BasePage


#Region " Methods and Functions related to Injury Information "

    ''' <summary>
    ''' Saves the injury section of the current report through InjuryInfoReportUpdate; empty or
    ''' unselected fields are left out of the call.
    ''' </summary>
    Private Sub CreateNewInjuryReport()
        Dim cmd As SqlCommand = New SqlCommand
        '^ Replaced with SP call/'
        cmd.CommandText = "dbo.[InjuryInfoReportUpdate]"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = Me._sqlConn
        ' Values are filled by position below (Item(0) to Item(18)), so this Add order has to
        ' match those indexes; inserting or moving a parameter shifts every later index.
        ' Parameters left unset keep a null Value, are not sent, and the stored procedure falls
        ' back on its own default.
        cmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        cmd.Parameters.Add(New SqlParameter("@fk_SurfaceType", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@SurfaceCondition", SqlDbType.VarChar, 250))
        cmd.Parameters.Add(New SqlParameter("@ForeignMaterial", SqlDbType.VarChar, 250))
        cmd.Parameters.Add(New SqlParameter("@fk_Lighting", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@fk_Weather", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@Temperature", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@ContributingFactors", SqlDbType.Text))
        cmd.Parameters.Add(New SqlParameter("@fk_FirstAidOfficer", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@fk_SceneOfficer", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@WasWellLit", SqlDbType.Bit))
        cmd.Parameters.Add(New SqlParameter("@WasOffenderInvolved", SqlDbType.Bit))
        cmd.Parameters.Add(New SqlParameter("@fk_Offender", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@SurfaceDamage", SqlDbType.VarChar, 250))
        cmd.Parameters.Add(New SqlParameter("@LocationOfInjury", SqlDbType.VarChar, 100))
        cmd.Parameters.Add(New SqlParameter("@WellLitExplanation", SqlDbType.VarChar, 100))
        cmd.Parameters.Add(New SqlParameter("@FirstAidGiven", SqlDbType.Text))
        cmd.Parameters.Add(New SqlParameter("@SceneNotExaminedExplain", SqlDbType.VarChar, 250))
        cmd.Parameters.Add(New SqlParameter("@OfficerDispatchedDate", SqlDbType.DateTime))
        cmd.Parameters.Add(New SqlParameter("@OfficerArrivedDate", SqlDbType.DateTime))
        cmd.Parameters.Add(New SqlParameter("@OtherOfficers", SqlDbType.VarChar, 500))
        With cmd.Parameters
            .Item(0).Value = Session("userguid")
            ' ViewState("reportid") must hold a GUID string; anything else throws here, before the
            ' connection is opened, and nothing is saved.
            .Item(1).Value = New Guid(Me.ViewState("reportid").ToString)
            ' -1 is the "nothing selected" entry of these lists; in that case the parameter is
            ' left unset rather than sent as -1.
            If Me.ddSurfaceType.SelectedValue <> -1 Then .Item(2).Value = Me.ddSurfaceType.SelectedValue
            If Me.tbSurfaceCondition.Text.Length > 0 Then .Item(3).Value = Me.tbSurfaceCondition.Text
            If Me.tbForeignMaterials.Text.Length > 0 Then .Item(4).Value = Me.tbForeignMaterials.Text
            If Me.ddLighting.SelectedValue <> -1 Then .Item(5).Value = Me.ddLighting.SelectedValue
            If Me.ddWeather.SelectedValue <> -1 Then .Item(6).Value = Me.ddWeather.SelectedValue
            If Not String.IsNullOrEmpty(tbTemperature.Text) Then
                Dim s As String = tbTemperature.Text
                Dim i As Integer = 0
                ' Only whole numbers are sent: "72" is stored, while "72F" or "71.5" fail TryParse
                ' and the temperature is dropped without any message.
                If Integer.TryParse(s, i) Then
                    .Item(7).Value = tbTemperature.Text
                End If
            End If
            If Me.tbContributingFactors.Text.Length > 0 Then .Item(8).Value = Me.tbContributingFactors.Text
            If Me.ddOfficerGivingFirstAid.SelectedValue <> -1 Then .Item(9).Value = Me.ddOfficerGivingFirstAid.SelectedValue
            If Me.ddSceneofAccidentExaminedBy.SelectedValue <> -1 Then .Item(10).Value = Me.ddSceneofAccidentExaminedBy.SelectedValue
            ' Always sent, so an unchecked box saves False rather than being omitted; on load a
            ' null column leaves the box as it was.
            .Item(11).Value = CType(Me.cbAccidentAreaWasWellLit, CheckBox).Checked
            ' The list values 1 and 0 feed a Bit parameter, and LoadInjuryReport maps the bit back
            ' to 1 or 0 and null to -1, so all three values have to stay in the list.
            If Me.ddOffenderInvolved.SelectedValue <> -1 Then .Item(12).Value = Me.ddOffenderInvolved.SelectedValue
            If Me.ddOffender.SelectedValue <> -1 Then .Item(13).Value = Me.ddOffender.SelectedValue
            If Me.tbSurfaceDamage.Text.Length > 0 Then .Item(14).Value = Me.tbSurfaceDamage.Text
            If Me.tbLocationofInjury.Text.Length > 0 Then .Item(15).Value = Me.tbLocationofInjury.Text
            If Me.tbExplainWhyNotWellLit.Text.Length > 0 Then .Item(16).Value = Me.tbExplainWhyNotWellLit.Text
            If Me.tbFirstAidRendered.Text.Length > 0 Then .Item(17).Value = Me.tbFirstAidRendered.Text
            If Me.tbAccidentSceneWasNotExamined.Text.Length > 0 Then .Item(18).Value = Me.tbAccidentSceneWasNotExamined.Text
            If Me.timeDispatched.xIsEmpty = False Then cmd.Parameters("@OfficerDispatchedDate").Value = Me.timeDispatched.xDateTime
            If Me.timeArrived.xIsEmpty = False Then cmd.Parameters("@OfficerArrivedDate").Value = Me.timeArrived.xDateTime
            ' Sent even when blank, so an empty box stores an empty string instead of being left
            ' out like the other text fields.
            cmd.Parameters("@OtherOfficers").Value = Me.tbOtherOfficers.Text
        End With

        ' Close is repeated in Finally so the shared connection is also released when
        ' ExecuteNonQuery throws; the state check skips a second Close on the normal path.
        Try
            Me._sqlConn.Open()
            cmd.ExecuteNonQuery()
            Me._sqlConn.Close()
        Finally
            If Me._sqlConn.State = ConnectionState.Open Then
                Me._sqlConn.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the injury section for the report in ViewState("reportid") and the session user.
    ''' </summary>
    Private Sub LoadInjuryReport()

        Dim rdr As SqlDataReader
        Dim sqlCommand As SqlCommand = New SqlCommand
        sqlCommand.CommandText = "dbo.[InjuryInfoReportGet]"
        sqlCommand.CommandType = CommandType.StoredProcedure
        sqlCommand.Connection = Me._sqlConn

        sqlCommand.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlCommand.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))

        sqlCommand.Parameters(0).Value = Session("userguid")
        sqlCommand.Parameters(1).Value = New Guid(Me.ViewState("reportid").ToString)
        '^ End Replacement to SP/'

        Try
            Me._sqlConn.Open()
            rdr = sqlCommand.ExecuteReader

            ' Only the first row is used; with no row the controls keep whatever they already
            ' held.
            If rdr.Read Then
                ' These columns are assigned without a DBNull check, so the procedure is expected
                ' to return a value for each, and for dropdowns one that exists in the list, since
                ' a DropDownList rejects an unknown SelectedValue.
                Me.ddSurfaceType.SelectedValue = rdr("fk_SurfaceType")
                Me.tbSurfaceCondition.Text = rdr("SurfaceCondition")
                Me.tbForeignMaterials.Text = rdr("ForeignMaterial")
                Me.ddLighting.SelectedValue = rdr("fk_Lighting")
                Me.ddWeather.SelectedValue = rdr("fk_Weather")
                If rdr("Temperature") IsNot DBNull.Value Then
                    Me.tbTemperature.Text = rdr("Temperature")
                End If
                Me.tbContributingFactors.Text = rdr("ContributingFactors")
                Me.ddOfficerGivingFirstAid.SelectedValue = rdr("fk_FirstAidOfficer")
                Me.ddSceneofAccidentExaminedBy.SelectedValue = rdr("fk_SceneOfficer")
                If rdr("WasWellLit") IsNot DBNull.Value Then CType(Me.cbAccidentAreaWasWellLit, CheckBox).Checked = rdr("WasWellLit")
                If rdr("WasOffenderInvolved") Is DBNull.Value Then
                    Me.ddOffenderInvolved.SelectedValue = -1
                Else
                    ' true maps to 1 and false to 0, matching the entries the save side turns back
                    ' into a bit.
                    Me.ddOffenderInvolved.SelectedValue = IIf(rdr("WasOffenderInvolved"), 1, 0)
                End If
                Me.ddOffender.SelectedValue = rdr("fk_Offender")
                Me.tbSurfaceCondition.Text = rdr("SurfaceCondition")
                Me.tbLocationofInjury.Text = rdr("LocationOfInjury")
                Me.tbExplainWhyNotWellLit.Text = rdr("WellLitExplanation")
                Me.tbFirstAidRendered.Text = rdr("FirstAidGiven")
                Me.tbAccidentSceneWasNotExamined.Text = rdr("SceneNotExaminedExplain")
                Me.tbSurfaceDamage.Text = rdr("SurfaceDamage")

                If rdr("OfficerDispatchedDate") IsNot DBNull.Value Then Me.timeDispatched.xDateTime = Convert.ToDateTime(rdr("OfficerDispatchedDate"))
                If rdr("OfficerArrivedDate") IsNot DBNull.Value Then Me.timeArrived.xDateTime = Convert.ToDateTime(rdr("OfficerArrivedDate"))
                If rdr("OtherOfficers") IsNot DBNull.Value Then Me.tbOtherOfficers.Text = rdr("OtherOfficers").ToString
            End If
            rdr.Close()

        Finally
            ' rdr is still Nothing if Open or ExecuteReader throws, hence the check before
            ' closing.
            If rdr IsNot Nothing AndAlso rdr.IsClosed = False Then rdr.Close()
            If Me._sqlConn.State = ConnectionState.Open Then Me._sqlConn.Close()
        End Try

    End Sub

#End Region

#Region "Methods and Functions related to Theft Information"

    ''' <summary>
    ''' Saves the theft section through TheftInfoReportUpdate, then records witnessing officers.
    ''' </summary>
    Private Sub CreateNewTheftReport()

        Dim sqlCommand As SqlCommand = New SqlCommand

        Dim stolenItemValueCurrentCulture As Object = Format(tbStolenItemsValue.Text, "Currency")
        '^ Replaced with SP call/'

        sqlCommand.CommandText = "dbo.[TheftInfoReportUpdate]"
        sqlCommand.CommandType = CommandType.StoredProcedure
        sqlCommand.Connection = Me._sqlConn
        sqlCommand.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlCommand.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        sqlCommand.Parameters.Add(New SqlParameter("@fk_ApprehendedBy", SqlDbType.Int, 4))
        sqlCommand.Parameters.Add(New SqlParameter("@TimeSubjectEnteredOffice", SqlDbType.DateTime))
        sqlCommand.Parameters.Add(New SqlParameter("@TimeSubjectLeftOffice", SqlDbType.DateTime))
        sqlCommand.Parameters.Add(New SqlParameter("@MoneyOnPerson", SqlDbType.Money, 4))
        sqlCommand.Parameters.Add(New SqlParameter("@fk_Subject", SqlDbType.Int, 4))
        sqlCommand.Parameters.Add(New SqlParameter("@PoliceCaseNumber", SqlDbType.VarChar, 30))
        sqlCommand.Parameters.Add(New SqlParameter("@StolenItemDescription", SqlDbType.VarChar, 100))
        sqlCommand.Parameters.Add(New SqlParameter("@StolenItemValue", SqlDbType.Money, 4))
        sqlCommand.Parameters.Add(New SqlParameter("@LocationOfConcealment", SqlDbType.VarChar, 100))
        sqlCommand.Parameters.Add(New SqlParameter("@TimeOfConcealment", SqlDbType.DateTime))
        sqlCommand.Parameters.Add(New SqlParameter("@LocationOfApprehension", SqlDbType.VarChar, 100))
        sqlCommand.Parameters.Add(New SqlParameter("@TimeOfApprehension", SqlDbType.DateTime))
        sqlCommand.Parameters.Add(New SqlParameter("@LocationFirstObserved", SqlDbType.VarChar, 100))
        sqlCommand.Parameters.Add(New SqlParameter("@TimeFirstObserved", SqlDbType.DateTime))
        sqlCommand.Parameters.Add(New SqlParameter("@IsRetailTheft", SqlDbType.Bit))
        '^ End Replacement to SP/'
        With sqlCommand.Parameters
            .Item(0).Value = Session("userguid")
            .Item(1).Value = New Guid(Me.ViewState("reportid").ToString)
            If Me.ddApprehendedBy.SelectedValue <> -1 Then .Item(2).Value = Me.ddApprehendedBy.SelectedValue
            If Me.tmOffIn.xIsEmpty = False Then .Item(3).Value = Me.tmOffIn.xDateTime
            If Me.tmOffOut.xIsEmpty = False Then .Item(4).Value = Me.tmOffOut.xDateTime
            ' LoadTheftReport fills this box with Currency formatting, so the text coming back can
            ' carry a currency symbol and group separators; it is sent only when IsNumeric accepts
            ' it.
            If Me.tbAmountMoneyonPerson.Text <> "" Then
                If IsNumeric(Me.tbAmountMoneyonPerson.Text) Then
                    .Item(5).Value = CType(Me.tbAmountMoneyonPerson.Text, Decimal)
                    Me.personmoneylbl.Text = ""
                Else
                    ' Invalid text leaves the parameter unset and only shows this message; the
                    ' save below still runs without an amount.
                    Me.personmoneylbl.Text = "Invalid Characters"
                End If
            End If
            If Me.ddSubjectsName.SelectedValue <> -1 Then .Item(6).Value = Me.ddSubjectsName.SelectedValue
            If Me.tbPoliceCaseNumber.Text.Length > 0 Then .Item(7).Value = Me.tbPoliceCaseNumber.Text
            If Me.tbWhatwasStolen.Text.Length > 0 Then .Item(8).Value = Me.tbWhatwasStolen.Text

            If Me.tbStolenItemsValue.Text <> "" Then
                If IsNumeric(Me.tbStolenItemsValue.Text) Then
                    .Item(9).Value = CType(Me.tbStolenItemsValue.Text, Decimal)
                    Me.stolenmoneylbl.Text = ""
                Else
                    Me.stolenmoneylbl.Text = "Invalid Characters"
                End If
            End If
            If Me.tbConcealment.Text.Length > 0 Then .Item(10).Value = Me.tbConcealment.Text

            ' When the time control is empty, a value is still sent if the date control is set and
            ' its date equals the date part of tmConc.xDateTime. The apprehension and
            ' first-observed times below follow the same pattern.
            If Me.tmConc.xIsEmpty = False Then
                .Item(11).Value = Me.tmConc.xDateTime
            ElseIf Me.dtConc.xIsEmpty = False AndAlso Me.dtConc.xDate = Me.tmConc.xDateTime.Date Then
                .Item(11).Value = Me.tmConc.xDateTime
            End If
            If Me.tbApprehension.Text.Length > 0 Then .Item(12).Value = Me.tbApprehension.Text
            If Me.tmApp.xIsEmpty = False Then
                .Item(13).Value = Me.tmApp.xDateTime
            ElseIf Me.dtApp.xIsEmpty = False AndAlso Me.dtApp.xDate = Me.tmApp.xDateTime.Date Then
                .Item(13).Value = Me.tmApp.xDateTime
            End If


            ' Index 14 is @LocationFirstObserved; the first-observed time itself goes in index 15
            ' from tmFO.
            If Me.tbFirstObservedTime.Text.Length > 0 Then .Item(14).Value = Me.tbFirstObservedTime.Text
            If Me.tmFO.xIsEmpty = False Then
                .Item(15).Value = Me.tmFO.xDateTime
            ElseIf Me.dtFO.xIsEmpty = False AndAlso Me.dtFO.xDate = Me.tmFO.xDateTime.Date Then
                .Item(15).Value = Me.tmFO.xDateTime
            End If

            ' Always sent, so an unchecked box stores False.
            .Item(16).Value = CType(Me.cbRetailTheft, CheckBox).Checked
        End With

        ' An exception here passes through the Finally, so OfficerWitnessInsert after this block
        ' runs only when the update succeeded and the connection is closed.
        Try
            Me._sqlConn.Open()
            sqlCommand.ExecuteNonQuery()
            Me._sqlConn.Close()

        Finally
            If Me._sqlConn.State = ConnectionState.Open Then
                Me._sqlConn.Close()
            End If
        End Try

        ' Call OfficerWitnessInsert to Insert the Witness Officers Data
        OfficerWitnessInsert()
    End Sub

    ''' <summary>
    ''' Reloads the theft section and then shows or hides the retail theft panel from the checkbox.
    ''' </summary>
    Private Sub LoadTheftReport()
        Dim rdr As SqlDataReader
        Dim stolenItemValueCurrentCulture As Object = Format(tbStolenItemsValue.Text, "Currency")
        Dim sqlCommand As SqlCommand = New SqlCommand
        '^ Replaced with SP call/'
        sqlCommand.CommandText = "dbo.[TheftInfoReportGet]"
        sqlCommand.CommandType = CommandType.StoredProcedure
        sqlCommand.Connection = Me._sqlConn
        sqlCommand.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlCommand.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))

        sqlCommand.Parameters(0).Value = Session("userguid")
        sqlCommand.Parameters(1).Value = New Guid(Me.ViewState("reportid").ToString)
        '^ End Replacement to SP/'
        Try
            Me._sqlConn.Open()
            rdr = sqlCommand.ExecuteReader
            If rdr.Read Then
                ' Read into locals first; the DBNull checks below decide whether they are
                ' formatted or the box is cleared.
                Dim stolenitemvalue As Object = rdr("StolenItemValue")
                Dim personmoneyValue As Object = rdr("MoneyOnPerson")

                Me.ddApprehendedBy.SelectedValue = rdr("fk_ApprehendedBy")
                If rdr("TimeSubjectEnteredOffice") IsNot DBNull.Value Then
                    Me.tmOffIn.xDateTime = CType(rdr("TimeSubjectEnteredOffice"), Date)
                End If
                If rdr("TimeSubjectLeftOffice") IsNot DBNull.Value Then
                    Me.tmOffOut.xDateTime = CType(rdr("TimeSubjectLeftOffice"), Date)
                End If

                If rdr("MoneyOnPerson") IsNot DBNull.Value Then
                    ' Currency formatting follows the server's current culture, and
                    ' CreateNewTheftReport has to accept this text back on the next save.
                    Me.tbAmountMoneyonPerson.Text = Format(personmoneyValue, "Currency")
                Else
                    Me.tbAmountMoneyonPerson.Text = ""
                End If
                Me.ddSubjectsName.SelectedValue = rdr("fk_Subject")
                Me.tbPoliceCaseNumber.Text = rdr("PoliceCaseNumber")
                Me.tbWhatwasStolen.Text = rdr("StolenItemDescription")
                If rdr("StolenItemValue") IsNot DBNull.Value Then
                    Me.tbStolenItemsValue.Text = Format(stolenitemvalue, "Currency")
                Else
                    Me.tbStolenItemsValue.Text = ""
                End If
                Me.tbConcealment.Text = rdr("LocationOfConcealment")
                If rdr("TimeOfConcealment") IsNot DBNull.Value Then
                    Me.tmConc.xDateTime = CType(rdr("TimeOfConcealment"), Date)
                End If
                If rdr("TimeOfApprehension") IsNot DBNull.Value Then
                    Me.tmApp.xDateTime = CType(rdr("TimeOfApprehension"), Date)
                End If
                If rdr("TimeFirstObserved") IsNot DBNull.Value Then
                    Me.tmFO.xDateTime = CType(rdr("TimeFirstObserved"), Date)
                End If
                Me.tbApprehension.Text = rdr("LocationOfApprehension")
                Me.tbFirstObservedTime.Text = rdr("LocationFirstObserved")
                If rdr("IsRetailTheft") IsNot DBNull.Value Then
                    CType(Me.cbRetailTheft, CheckBox).Checked = CType(rdr("IsRetailTheft"), Boolean)
                End If

            End If
            rdr.Close()
        Finally
            If rdr IsNot Nothing AndAlso rdr.IsClosed = False Then rdr.Close()
            If Me._sqlConn.State = ConnectionState.Open Then Me._sqlConn.Close()
        End Try

        ' Runs after the reader is closed and even when no row came back, so the panel always
        ' matches the checkbox as it stands.
        If CType(Me.cbRetailTheft, CheckBox).Checked Then
            Me.pnlTheftcb.Style.Add("display", "block")
        Else
            Me.pnlTheftcb.Style.Add("display", "none")
        End If

    End Sub

#End Region

#Region " Methods and Functions related to Incidents "

    ''' <summary>
    ''' Binds the report's incidents to IncidentRepeater and flags in TextBox1 whether any exist.
    ''' </summary>
    Private Sub loadIncidentRepeaterData()
        Dim rdr As SqlDataReader
        '^ Replaced with SP call/'
        Dim sqlCommand As SqlCommand = New SqlCommand
        sqlCommand.CommandText = "dbo.[ReportIncidentList]"
        sqlCommand.CommandType = CommandType.StoredProcedure
        sqlCommand.Connection = Me._sqlConn
        sqlCommand.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))

        sqlCommand.Parameters.Item("@fk_Report").Value = New Guid(Me.ViewState("reportid").ToString)
        '^ End Replacement to SP/'
        Try
            Me._sqlConn.Open()

            ' CloseConnection ties the connection to the reader, so rdr.Close also closes
            ' _sqlConn; the state check in Finally covers the case where the reader was never
            ' created.
            rdr = sqlCommand.ExecuteReader(CommandBehavior.CloseConnection)

            ' HasRows does not advance the reader, so the repeater below still receives every row.
            If rdr.HasRows Then
                TextBox1.Text = "Having Rows"
            Else
                TextBox1.Text = ""
            End If

            IncidentRepeater.DataSource = rdr

            IncidentRepeater.DataBind()

            rdr.Close()
        Finally
            If rdr IsNot Nothing AndAlso rdr.IsClosed = False Then rdr.Close()
            If Me._sqlConn.State = ConnectionState.Open Then Me._sqlConn.Close()
        End Try

    End Sub

#End Region

#Region " Methods and Functions related to Injured Persons "

    ''' <summary>
    ''' Binds the injured persons of the report for the session user to InjuredRepeater.
    ''' </summary>
    Private Sub loadInjuredPersonsData()
        Dim rdr As SqlDataReader

        '^ Replaced with SP call/'

        Dim sqlCommand As SqlCommand = New SqlCommand
        sqlCommand.CommandText = "dbo.[ReportInjuredPersonsList]"
        sqlCommand.CommandType = CommandType.StoredProcedure
        sqlCommand.Connection = Me._sqlConn
        sqlCommand.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlCommand.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))

        sqlCommand.Parameters(0).Value = Session("userguid")
        sqlCommand.Parameters(1).Value = New Guid(Me.ViewState("reportid").ToString)
        '^ End Replacement to SP/'
        Try
            Me._sqlConn.Open()
            rdr = sqlCommand.ExecuteReader(CommandBehavior.CloseConnection)

            InjuredRepeater.DataSource = rdr
            InjuredRepeater.DataBind()
            rdr.Close()
        Finally
            If rdr IsNot Nothing AndAlso rdr.IsClosed = False Then rdr.Close()
            If Me._sqlConn.State = ConnectionState.Open Then Me._sqlConn.Close()
        End Try

    End Sub

#End Region

#Region " Methods and Functions related to Officer Witness "

    ''' <summary>
    ''' Binds the witnessing officers of the report to OfficerWitnessRepeater.
    ''' </summary>
    Private Sub loadOfficerWitnessRepeaterData()
        Me.ddOfficerWitness.ClearValue()

        Dim rdr As SqlDataReader
        '^ Replaced with SP call/'
        Dim sqlCommand As SqlCommand = New SqlCommand
        sqlCommand.CommandText = "dbo.[ReportTheftObserverList]"
        sqlCommand.CommandType = CommandType.StoredProcedure
        sqlCommand.Connection = Me._sqlConn
        sqlCommand.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))

        sqlCommand.Parameters.Item("@fk_Report").Value = New Guid(Me.ViewState("reportid").ToString)
        '^ End Replacement to SP/'
        Try
            Me._sqlConn.Open()

            rdr = sqlCommand.ExecuteReader(CommandBehavior.CloseConnection)
            OfficerWitnessRepeater.DataSource = rdr
            OfficerWitnessRepeater.DataBind()

            rdr.Close()
        Finally
            If rdr IsNot Nothing AndAlso rdr.IsClosed = False Then rdr.Close()
            If Me._sqlConn.State = ConnectionState.Open Then Me._sqlConn.Close()
        End Try

    End Sub

#End Region

#Region " Methods and Functions related to Hate Crimes "

    ''' <summary>
    ''' Binds the hate-crime types recorded for the report to HateCrimeRepeater.
    ''' </summary>
    Private Sub loadhatecrimerepeater()
        Dim rdr As SqlDataReader
        '^ Replaced with SP call/'
        Dim sqlCommand As SqlCommand = New SqlCommand
        sqlCommand.CommandText = "dbo.[ReportHateCrimeList]"
        sqlCommand.CommandType = CommandType.StoredProcedure
        sqlCommand.Connection = Me._sqlConn
        sqlCommand.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))

        sqlCommand.Parameters(0).Value = New Guid(Me.ViewState("reportid").ToString)
        '^ End Replacement to SP/'
        Try
            Me._sqlConn.Open()
            rdr = sqlCommand.ExecuteReader(CommandBehavior.CloseConnection)
            HateCrimeRepeater.DataSource = rdr
            HateCrimeRepeater.DataBind()

            rdr.Close()
        Finally
            If rdr IsNot Nothing AndAlso rdr.IsClosed = False Then rdr.Close()
            If Me._sqlConn.State = ConnectionState.Open Then Me._sqlConn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Records the hate-crime type chosen in ddHateCrimeIncidents against the report, then
    ''' refreshes the list.
    ''' </summary>
    Private Sub InsertHateCrime()
        Dim sqlCommand As SqlCommand = New SqlCommand

        '^ Replaced with SP call/'
        sqlCommand.CommandText = "dbo.[ReportHateCrimeInsert]"
        sqlCommand.CommandType = CommandType.StoredProcedure
        sqlCommand.Connection = Me._sqlConn
        sqlCommand.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        sqlCommand.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))
        sqlCommand.Parameters.Add(New SqlParameter("@fk_HateCrimeType", SqlDbType.Int, 4))

        sqlCommand.Parameters(0).Value = Session("userguid")
        sqlCommand.Parameters(1).Value = New Guid(Me.ViewState("reportid").ToString)
        '^ End Replacement to SP/'
        sqlCommand.Parameters(2).Value = ddHateCrimeIncidents.SelectedValue

        Try
            Me._sqlConn.Open()
            sqlCommand.ExecuteNonQuery()
        Finally
            ' Close runs unconditionally; closing an already closed SqlConnection does nothing.
            Me._sqlConn.Close()
        End Try
        ' Reached only if ExecuteNonQuery did not throw, and it must come before the reset below
        ' because it reads the selected value.
        If MPR.HasOfflineSupport Then
            SaveHateCrimeIncidents(CStr(ddHateCrimeIncidents.SelectedValue))
        End If

        ' Reset to the -1 entry and rebind so the repeater shows the new row and the dropdown is
        ' ready for another choice.
        ddHateCrimeIncidents.SelectedValue = -1
        loadhatecrimerepeater()
    End Sub

#End Region

End Class
