Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls
Imports Microsoft.VisualBasic

Partial Public Class EntitySingle
    Inherits BasePage
#Region "Fields"
    Private SqlConnection1 As SqlConnection

#End Region

#Region "Methods"
    Private WithEvents MPR As MasterPageReport

    Protected WithEvents cbIncludeArrest As CheckBox
    Protected WithEvents cbIncludeInjury As CheckBox
    Protected WithEvents cbIncludeForce As CheckBox
    Protected WithEvents cbIncludeTrespass As CheckBox
    Protected WithEvents cbIncludeRestrain As CheckBox
    Protected WithEvents btnBPhoneAdd As Button
    Protected WithEvents pnlArrestMain As Panel
    Protected WithEvents pnlCharges As Panel
    Protected WithEvents pnlProbableCause As Panel
    Protected WithEvents pnlWarrant As Panel
    Protected WithEvents pnlForceMain As Panel

    Private Sub SaveLastSelectedTabs(ByVal panelName As String)

        ' Only the "Save" validation group is checked here, and each tab below saves only if it
        ' passes.
        Page.Validate("Save")
        Select Case panelName
            Case "NameAddress", "BusinessName", "AgencyRepresentative"
                If (Page.IsValid) Then

                    ' An entityid of 0 means no entity is stored yet, so it is inserted; any other
                    ' value updates the existing one.
                    If (ViewState("entityid") = 0) Then
                        InsertEntity()
                    Else
                        UpdateEntity(False, False)
                    End If

                    ' The phone handlers are called directly with no EventArgs, so they must not
                    ' rely on e.
                    If (panelName = "NameAddress") Then
                        btnAddPhone_Click(btnAddPhone, Nothing)
                    ElseIf (panelName = "BusinessName") Then
                        btnBPhoneAdd_Click(btnBPhoneAdd, Nothing)
                    End If

                End If

                ' Validation runs again before the address insert, so this IsValid and the display
                ' check at the end reflect this second pass, not only the "Save" group.
                Page.Validate()
                If (Page.IsValid) Then
                    InsertAddress(False)
                End If

            Case "Description"
                If (Page.IsValid) Then
                    SaveRepeaterEntries()
                    UpdateEntity(False, False)
                End If

            Case "Injury"

                If (Page.IsValid) Then
                    If (pnlInjuredMORecord.Visible) Then
                        If ViewState("MORecordID") = 0 Or ViewState("MORecordID") Is Nothing Then
                            InsertMOData()
                        Else
                            UpdateMOData()
                        End If
                    Else
                        SaveMainInfo("SaveInjuryInfo")
                    End If
                End If

            Case "Arrest"

                If (Page.IsValid) Then

                    ' Only the first visible panel in this chain is saved, so the order of the
                    ' checks decides which one wins.
                    If (pnlArrestMain.Visible) Then
                        SaveMainInfo("SaveArrestInfo")
                    ElseIf (pnlCharges.Visible) Then
                        If (ViewState("PKArrestCharges") <> Nothing And ViewState("PKArrestCharges") > 0) Then
                            UpdateCharges()
                        Else
                            InsertCharges()
                        End If
                    ElseIf (pnlProbableCause.Visible) Then
                        InsertProbableCause()
                    ElseIf (pnlIntakeInformation.Visible) Then
                        InsertIntakeInformation()
                    ElseIf (pnlWarrant.Visible) Then
                        SaveWarrantCall()
                    End If


                End If
            Case "Force"
                If (Page.IsValid) Then

                    If (pnlForceMain.Visible) Then
                        SaveMainInfo("SaveUsedForcedDetail")
                    ElseIf (pnlOfficerForceAdditionalInfo.Visible _
                                OrElse pnlOffenderForceAdditionalInfo.Visible) Then
                        SaveOfficerForceAdditionalInfo()
                    ElseIf (pnlLocationInfo.Visible) Then
                        SaveLocationInfo()
                    End If
                End If

            Case "Trespass"
                If (Page.IsValid) Then
                    If (pnlTrespassInfo.Visible) Then
                        SaveMainInfo("SaveTrespassInfo")
                        ' The trespass tab writes both trespass and restrain data, each gated by
                        ' its own checkbox and each opening and closing the connection on its own.
                        SaveMainInfo("SaveRestrainInfo")
                    End If
                End If
        End Select

        ' vsMaster is hidden after a valid save and shown otherwise.
        If (Page.IsValid) Then
            MPR.vsMaster.Style.Add("display", "none")
        Else
            MPR.vsMaster.Style.Add("display", "block")
        End If
    End Sub

    ''' <summary>
    ''' Opens the connection only if needed and always closes it in Finally. An unchecked include
    ''' box or an unknown name writes nothing.
    ''' </summary>
    Private Sub SaveMainInfo(ByVal panelName As String)
        Try
            If (SqlConnection1.State <> ConnectionState.Open) Then
                SqlConnection1.Open()
            End If
            Select Case panelName
                Case "SaveArrestInfo"
                    If (cbIncludeArrest.Checked) Then
                        SaveArrestInfo(SqlConnection1)
                    End If

                Case "SaveInjuryInfo"
                    If (cbIncludeInjury.Checked) Then
                        SaveInjuryInfo(SqlConnection1)
                    End If

                Case "SaveRestrainInfo"
                    If (cbIncludeRestrain.Checked) Then
                        SaveRestrainInfo(SqlConnection1)
                    End If

                Case "SaveTrespassInfo"
                    If (cbIncludeTrespass.Checked) Then
                        SaveTrespassInfo(SqlConnection1)
                    End If

                Case "SaveUsedForcedDetail"
                    If (cbIncludeForce.Checked) Then
                        SaveUsedForcedDetail(SqlConnection1)
                    End If
            End Select
        Finally
            If (SqlConnection1.State = ConnectionState.Open) Then
                SqlConnection1.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' A report-level save does the same as the side Save button.
    ''' </summary>
    Private Sub MPR_ReportSave()
        MPR_SideButtonSaveClick()
    End Sub

    Private Sub btnPrintBarring_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintBarring.Click
        Try
            SqlConnection1.Open()

            ' Trespass details are saved only for an entity that already exists; with no entityid,
            ' nothing is written.
            If ViewState("entityid") IsNot Nothing AndAlso ViewState("entityid") > 0 Then
                SaveTrespassInfo(SqlConnection1)
            End If
            SqlConnection1.Close()

        Finally
            If (SqlConnection1.State = ConnectionState.Open) Then
                SqlConnection1.Close()
            End If
        End Try
    End Sub

#End Region

End Class
