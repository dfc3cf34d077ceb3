Imports System.Data.SqlTypes
Imports System.Data.SqlClient


Imports System.Web.UI.WebControls

Partial Public Class EntitySingle
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
    Inherits BasePage

    Protected WithEvents lblRecordDate As System.Web.UI.WebControls.Label
    Protected WithEvents btn_ActivateDigitalmedia As System.Web.UI.WebControls.Button
    Protected WithEvents tbFirstName As JalteNor.ZENMERELTextBox
    Protected WithEvents tbMiddleName As JalteNor.ZENMERELTextBox
    Protected WithEvents tbLastName As JalteNor.ZENMERELTextBox
    Protected WithEvents txtBusinessNumber As JalteNor.ZENMERELTextBox
    Protected WithEvents ddBusinessType As JalteNor.ZENMERELDropDown
    Protected WithEvents tbAMiddleName As JalteNor.ZENMERELTextBox
    Protected WithEvents tbALastName As JalteNor.ZENMERELTextBox
    Protected WithEvents tbAgencyTitle As JalteNor.ZENMERELTextBox
    Protected WithEvents tbABadgeNumber As JalteNor.ZENMERELTextBox
    Protected WithEvents ddtAgency As Agency

#Region "insert Methods"
    ''' <summary>
    ''' Saves the entity on this page as a new record through dbo.[EntityInsert] and stores the id
    ''' the procedure returns in view state under "entityid". A date of birth before the picker's
    ''' MinDate or after today ends the method with nothing saved and no message. The label date and
    ''' the hidden media button have already changed by then.
    ''' </summary>
    Private Sub InsertEntity()
        Dim bLogData As Boolean = True


        If Me.ViewState("EntityTypeId") = 100 Then
            bLogData = True
        End If

        If bLogData Then
            Dim myCMD As New SqlCommand
            btn_ActivateDigitalmedia.Visible = False

            myCMD.CommandText = "dbo.[EntityInsert]"
            myCMD.CommandType = System.Data.CommandType.StoredProcedure

            myCMD.Connection = SqlConnection1
            ' From here on, most values are set by position, so the order of these Add calls is
            ' the contract. For example, index 27 is @fk_Gender, 31 is @Height and 39 is @ProxyID.
            ' Inserting or removing a parameter above any of them shifts every later index, so
            ' update the numeric Item calls below to match. The trailing numbers on these lines do
            ' not give those positions.
            myCMD.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))                 ' 0
            myCMD.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))        ' 1
            myCMD.Parameters.Add(New SqlParameter("@fk_ContactType", SqlDbType.Int, 4))          ' 2
            myCMD.Parameters.Add(New SqlParameter("@fk_EntityType", SqlDbType.Int, 4))           ' 3
            myCMD.Parameters.Add(New SqlParameter("@FirstName", SqlDbType.VarChar, 50))           ' 4
            myCMD.Parameters.Add(New SqlParameter("@MiddleName", SqlDbType.VarChar, 50))          ' 5
            myCMD.Parameters.Add(New SqlParameter("@LastName", SqlDbType.VarChar, 50))            ' 6
            myCMD.Parameters.Add(New SqlParameter("@DateOfBirth", SqlDbType.VarChar, 50))         ' 7
            myCMD.Parameters.Add(New SqlParameter("@AgencyFirstName", SqlDbType.VarChar, 50))      ' 8
            myCMD.Parameters.Add(New SqlParameter("@AgencyMiddleName", SqlDbType.VarChar, 50))     ' 9
            myCMD.Parameters.Add(New SqlParameter("@AgencyLastName", SqlDbType.VarChar, 50))       ' 0
            myCMD.Parameters.Add(New SqlParameter("@StreetNumber", SqlDbType.VarChar, 20))        ' 1
            myCMD.Parameters.Add(New SqlParameter("@fk_Direction", SqlDbType.Int, 4))            ' 2
            myCMD.Parameters.Add(New SqlParameter("@Street", SqlDbType.VarChar, 200))              ' 3
            myCMD.Parameters.Add(New SqlParameter("@fk_StreetType", SqlDbType.Int, 4))           ' 4
            myCMD.Parameters.Add(New SqlParameter("@Apartment", SqlDbType.VarChar, 50))           ' 5
            myCMD.Parameters.Add(New SqlParameter("@City", SqlDbType.VarChar, 50))                ' 6
            myCMD.Parameters.Add(New SqlParameter("@State", SqlDbType.VarChar, 5))                ' 7
            myCMD.Parameters.Add(New SqlParameter("@ZIP", SqlDbType.VarChar, 20))                 ' 8
            myCMD.Parameters.Add(New SqlParameter("@BusinessStreetNumber", SqlDbType.VarChar, 20))              ' 1
            myCMD.Parameters.Add(New SqlParameter("@Businessfk_Direction", SqlDbType.Int, 4))               ' 2
            myCMD.Parameters.Add(New SqlParameter("@BusinessStreet", SqlDbType.VarChar, 50))             ' 3
            myCMD.Parameters.Add(New SqlParameter("@Businessfk_StreetType", SqlDbType.Int, 4))              ' 4
            myCMD.Parameters.Add(New SqlParameter("@BusinessApartment", SqlDbType.VarChar, 50))           ' 5
            myCMD.Parameters.Add(New SqlParameter("@BusinessCity", SqlDbType.VarChar, 50))                ' 6
            myCMD.Parameters.Add(New SqlParameter("@BusinessState", SqlDbType.VarChar, 5))                ' 7
            myCMD.Parameters.Add(New SqlParameter("@BusinessZIP", SqlDbType.VarChar, 20))                 ' 8
            myCMD.Parameters.Add(New SqlParameter("@fk_Gender", SqlDbType.Int, 4))               ' 9
            myCMD.Parameters.Add(New SqlParameter("@fk_Race", SqlDbType.Int, 4))                 ' 0
            myCMD.Parameters.Add(New SqlParameter("@fk_HairColor", SqlDbType.Int, 4))            ' 1
            myCMD.Parameters.Add(New SqlParameter("@fk_EyeColor", SqlDbType.Int, 4))             ' 2
            myCMD.Parameters.Add(New SqlParameter("@Height", SqlDbType.Int, 4))                  ' 3
            myCMD.Parameters.Add(New SqlParameter("@Weight", SqlDbType.Decimal))                 ' 4
            myCMD.Parameters.Add(New SqlParameter("@DriversLicenseNumber", SqlDbType.VarChar, 50))  ' 5
            myCMD.Parameters.Add(New SqlParameter("@DriversLicenseState", SqlDbType.VarChar, 50))   ' 6
            myCMD.Parameters.Add(New SqlParameter("@Business", SqlDbType.VarChar, 50))            ' 7
            myCMD.Parameters.Add(New SqlParameter("@Title", SqlDbType.VarChar, 50))               ' 8
            myCMD.Parameters.Add(New SqlParameter("@BadgeNumber", SqlDbType.VarChar, 50))         ' 8
            myCMD.Parameters.Add(New SqlParameter("@fk_Agency", SqlDbType.Int, 4))              ' 9
            myCMD.Parameters.Add(New SqlParameter("@ProxyID", SqlDbType.UniqueIdentifier, 16))        ' 1
            myCMD.Parameters.Add(New SqlParameter("@fk_OffenderForce", SqlDbType.Int, 4))        ' 1
            myCMD.Parameters.Add(New SqlParameter("@IsInjured", SqlDbType.Bit, 1))        ' 1
            myCMD.Parameters.Add(New SqlParameter("@IsArrested", SqlDbType.Bit, 1))        ' 1
            myCMD.Parameters.Add(New SqlParameter("@IsForceUsed", SqlDbType.Bit, 1))        ' 1
            myCMD.Parameters.Add(New SqlParameter("@IsTrespasser", SqlDbType.Bit, 1))        ' 1
            myCMD.Parameters.Add(New SqlParameter("@IsRestrained", SqlDbType.Bit, 1))        ' 1
            myCMD.Parameters.Add(New SqlParameter("@SSNumber", SqlDbType.VarChar, 40))        ' 1
            myCMD.Parameters.Add(New SqlParameter("@ForceComments", SqlDbType.VarChar, 500))        ' 1
            myCMD.Parameters.Add(New SqlParameter("@Notes", SqlDbType.VarChar, 2000))        ' 1
            myCMD.Parameters.Add(New SqlParameter("@RecordDate", SqlDbType.SmallDateTime, 8))        ' 1
            myCMD.Parameters.Add(New SqlParameter("@BusinessNumber", SqlDbType.VarChar, 50))        ' 1
            myCMD.Parameters.Add(New SqlParameter("@EncryptionKey", SqlDbType.VarChar, 50))        ' 1
            myCMD.Parameters.Add(New SqlParameter("@Email", SqlDbType.VarChar, 150))        ' 1

            ' The label and @RecordDate both come from GetClientDate. The label is set before the
            ' date-of-birth check, so it changes even when that check stops the save.
            lblRecordDate.Text = ZENMERELTimeFormat.formatZENMERELDateTime(ZENMERELGlobals.GetClientDate, False)

            ' SqlClient does not send a parameter whose Value is left as Nothing, so the
            ' procedure's own default applies. The address parameters and @fk_OffenderForce are
            ' never set here. Cleared dropdowns (-1) also stay unset.
            With myCMD.Parameters
                .Item("@EncryptionKey").Value = ZENMERELGlobals.EncryptionKey
                .Item("@RecordDate").Value = ZENMERELGlobals.GetClientDate

                .Item(0).Value = Session("userguid")
                .Item(1).Value = New Guid(Me.ViewState("reportid").ToString)
                ' Entity type 100 takes @fk_ContactType from the contact dropdown and type 101
                ' from the business type dropdown. For any other type, the parameter stays unset.
                If Me.ViewState("EntityTypeId") = 100 And Not ddlContactType.SelectedValue = -1 Then
                    .Item(2).Value = ddlContactType.SelectedValue
                End If
                If Me.ViewState("EntityTypeId") = 101 And Not ddBusinessType.SelectedValue = -1 Then
                    .Item(2).Value = ddBusinessType.SelectedValue
                End If
                .Item(3).Value = Me.ViewState("EntityTypeId")
                .Item(4).Value = Me.tbFirstName.Text.Trim
                .Item(5).Value = Me.tbMiddleName.Text.Trim
                .Item(6).Value = Me.tbLastName.Text.Trim

                ' The date of birth is sent as text in M/d/yyyy form; for example, 3 July 1985
                ' becomes "7/3/1985". An empty picker leaves @DateOfBirth unset.
                If Not dateDOB.xIsEmpty Then
                    If dateDOB.xDate < dateDOB.MinDate Or dateDOB.xDate > Date.Today.Date Then
                        Exit Sub
                    End If

                    .Item(7).Value = dateDOB.xDate.ToString("M/d/yyyy")
                End If
                .Item(8).Value = Me.tbAFirstName.Text
                .Item(9).Value = Me.tbAMiddleName.Text
                .Item(10).Value = Me.tbALastName.Text

                If Not ddlGender.SelectedValue = -1 Then
                    .Item(27).Value = Me.ddlGender.SelectedValue
                End If

                If Not ddlRace.SelectedValue = -1 Then
                    .Item(28).Value = Me.ddlRace.SelectedValue
                End If

                If Not ddlHaircolor.SelectedValue = -1 Then
                    .Item(29).Value = Me.ddlHaircolor.SelectedValue
                End If

                If Not ddlEyeColor.SelectedValue = -1 Then
                    .Item(30).Value = Me.ddlEyeColor.SelectedValue
                End If

                ' Only the digit characters of the height are kept, so "72 in" is sent as 72. An
                ' empty box sends DBNull explicitly rather than leaving the parameter unset.
                If Me.tbHeight.TextBox1.Text <> String.Empty Then
                    Dim str As String
                    For iLoop As Integer = 0 To Me.tbHeight.TextBox1.Text.Length - 1 Step 1
                        If Char.IsDigit(Me.tbHeight.TextBox1.Text(iLoop)) = True Then
                            str = str & CStr(Me.tbHeight.TextBox1.Text(iLoop))
                        End If
                    Next
                    If ZENMERELGlobals.ConvertToInteger(str) <> -1 Then
                        myCMD.Parameters(31).Value = Integer.Parse(str)
                    End If


                Else
                    myCMD.Parameters(31).Value = DBNull.Value
                End If


                ' A result of -1 from ConvertToDecimal is taken as "not a number", and @Weight is
                ' then left unset.
                If Me.tbWeight.TextBox1.Text <> String.Empty Then
                    If ZENMERELGlobals.ConvertToDecimal(Me.tbWeight.TextBox1.Text) <> -1 Then
                        .Item(32).Value = Decimal.Parse(Me.tbWeight.TextBox1.Text)
                    End If
                End If

                .Item(33).Value = Me.tbDriversLicense.TextBox1.Text
                .Item(34).Value = Me.tbDriversLicenseState.TextBox1.Text
                .Item(35).Value = Me.tbBusinessName.Text
                .Item(36).Value = Me.tbAgencyTitle.Text
                .Item(37).Value = Me.tbABadgeNumber.Text
                If Not ddtAgency.SelectedValue = -1 Then
                    .Item(38).Value = Me.ddtAgency.SelectedValue
                End If
                ' A new ProxyID is generated on every insert, so repeated saves never share one.
                .Item(39).Value = Guid.NewGuid()

                ' An empty text box sends DBNull rather than an empty string.
                If tbForceComments.Text <> "" Then
                    .Item("@ForceComments").Value = tbForceComments.Text
                Else
                    .Item("@ForceComments").Value = DBNull.Value
                End If

                If tbDescriptionNotes.Text <> "" Then
                    .Item("@Notes").Value = tbDescriptionNotes.Text
                Else
                    .Item("@Notes").Value = DBNull.Value
                End If

                ' Positions 41 to 43 are @IsInjured, @IsArrested and @IsForceUsed, in that order.
                .Item(41).Value = cbIncludeInjury.Checked
                .Item(42).Value = cbIncludeArrest.Checked
                .Item(43).Value = cbIncludeForce.Checked
                .Item("@IsTrespasser").Value = cbIncludeTrespass.Checked
                .Item("@IsRestrained").Value = cbIncludeRestrain.Checked


                ' The SSN is sent only when the box has text; otherwise the parameter stays unset.
                If Me.tbSSNumber.TextBox1.Text.Length > 0 Then
                    .Item("@SSNumber").Value = Me.tbSSNumber.TextBox1.Text

                End If
                .Item("@BusinessNumber").Value = Me.txtBusinessNumber.Text
                .Item("@Email").Value = Me.txtEmail.Text
            End With

            Try
                SqlConnection1.Open()
                ' The procedure's scalar result is the new entity key. Later saves on this page
                ' read it back from view state.
                Dim i As Integer = CInt(myCMD.ExecuteScalar())
                Me.ViewState.Add("entityid", i)

                SqlConnection1.Close()

            Finally
                If SqlConnection1.State = ConnectionState.Open Then
                    SqlConnection1.Close()
                End If
            End Try



        End If

    End Sub

    ''' <summary>
    ''' Replaces the current entity with a record that has only the name, entity type and date of
    ''' birth. It then saves the checked arrest, injury, restraint, trespass and force details and
    ''' deletes the earlier record. The order matters: the new record and its details are written
    ''' before the old one is removed. If anything throws before the delete, the earlier record is
    ''' kept.
    ''' </summary>
    Private Sub InsertEntityWithOnlyName()
        Dim bLogData As Boolean = True


        If Me.ViewState("EntityTypeId") = 100 Then
            bLogData = True

        End If

        ' The earlier id has to be read before the insert below overwrites "entityid" in view
        ' state. "entityid" must already be present, or this line throws.
        Dim currentEntityId As Integer = Convert.ToInt32(Me.ViewState("entityid").ToString)


        If bLogData Then

            Dim myCMD As New SqlCommand

            btn_ActivateDigitalmedia.Visible = False

            myCMD.CommandText = "dbo.[EntityInsert]"
            myCMD.CommandType = System.Data.CommandType.StoredProcedure

            myCMD.Connection = SqlConnection1
            myCMD.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))                 ' 0
            myCMD.Parameters.Add(New SqlParameter("@fk_Report", SqlDbType.UniqueIdentifier, 16))        ' 1
            myCMD.Parameters.Add(New SqlParameter("@fk_ContactType", SqlDbType.Int, 4))          ' 2
            myCMD.Parameters.Add(New SqlParameter("@fk_EntityType", SqlDbType.Int, 4))           ' 3
            myCMD.Parameters.Add(New SqlParameter("@FirstName", SqlDbType.VarChar, 50))           ' 4
            myCMD.Parameters.Add(New SqlParameter("@MiddleName", SqlDbType.VarChar, 50))          ' 5
            myCMD.Parameters.Add(New SqlParameter("@LastName", SqlDbType.VarChar, 50))            ' 6
            myCMD.Parameters.Add(New SqlParameter("@DateOfBirth", SqlDbType.VarChar, 50))         ' 7
            myCMD.Parameters.Add(New SqlParameter("@AgencyFirstName", SqlDbType.VarChar, 50))      ' 8
            myCMD.Parameters.Add(New SqlParameter("@AgencyMiddleName", SqlDbType.VarChar, 50))     ' 9
            myCMD.Parameters.Add(New SqlParameter("@AgencyLastName", SqlDbType.VarChar, 50))       ' 0
            myCMD.Parameters.Add(New SqlParameter("@StreetNumber", SqlDbType.VarChar, 20))        ' 1
            myCMD.Parameters.Add(New SqlParameter("@fk_Direction", SqlDbType.Int, 4))            ' 2
            myCMD.Parameters.Add(New SqlParameter("@Street", SqlDbType.VarChar, 200))              ' 3
            myCMD.Parameters.Add(New SqlParameter("@fk_StreetType", SqlDbType.Int, 4))           ' 4
            myCMD.Parameters.Add(New SqlParameter("@Apartment", SqlDbType.VarChar, 50))           ' 5
            myCMD.Parameters.Add(New SqlParameter("@City", SqlDbType.VarChar, 50))                ' 6
            myCMD.Parameters.Add(New SqlParameter("@State", SqlDbType.VarChar, 5))                ' 7
            myCMD.Parameters.Add(New SqlParameter("@ZIP", SqlDbType.VarChar, 20))                 ' 8
            myCMD.Parameters.Add(New SqlParameter("@BusinessStreetNumber", SqlDbType.VarChar, 20))              ' 1
            myCMD.Parameters.Add(New SqlParameter("@Businessfk_Direction", SqlDbType.Int, 4))               ' 2
            myCMD.Parameters.Add(New SqlParameter("@BusinessStreet", SqlDbType.VarChar, 50))             ' 3
            myCMD.Parameters.Add(New SqlParameter("@Businessfk_StreetType", SqlDbType.Int, 4))              ' 4
            myCMD.Parameters.Add(New SqlParameter("@BusinessApartment", SqlDbType.VarChar, 50))           ' 5
            myCMD.Parameters.Add(New SqlParameter("@BusinessCity", SqlDbType.VarChar, 50))                ' 6
            myCMD.Parameters.Add(New SqlParameter("@BusinessState", SqlDbType.VarChar, 5))                ' 7
            myCMD.Parameters.Add(New SqlParameter("@BusinessZIP", SqlDbType.VarChar, 20))                 ' 8
            myCMD.Parameters.Add(New SqlParameter("@fk_Gender", SqlDbType.Int, 4))               ' 9
            myCMD.Parameters.Add(New SqlParameter("@fk_Race", SqlDbType.Int, 4))                 ' 0
            myCMD.Parameters.Add(New SqlParameter("@fk_HairColor", SqlDbType.Int, 4))            ' 1
            myCMD.Parameters.Add(New SqlParameter("@fk_EyeColor", SqlDbType.Int, 4))             ' 2
            myCMD.Parameters.Add(New SqlParameter("@Height", SqlDbType.Int, 4))                  ' 3
            myCMD.Parameters.Add(New SqlParameter("@Weight", SqlDbType.Decimal))                 ' 4
            myCMD.Parameters.Add(New SqlParameter("@DriversLicenseNumber", SqlDbType.VarChar, 50))  ' 5
            myCMD.Parameters.Add(New SqlParameter("@DriversLicenseState", SqlDbType.VarChar, 50))   ' 6
            myCMD.Parameters.Add(New SqlParameter("@Business", SqlDbType.VarChar, 50))            ' 7
            myCMD.Parameters.Add(New SqlParameter("@Title", SqlDbType.VarChar, 50))               ' 8
            myCMD.Parameters.Add(New SqlParameter("@BadgeNumber", SqlDbType.VarChar, 50))         ' 8
            myCMD.Parameters.Add(New SqlParameter("@fk_Agency", SqlDbType.Int, 4))              ' 9
            myCMD.Parameters.Add(New SqlParameter("@ProxyID", SqlDbType.UniqueIdentifier, 16))        ' 1
            myCMD.Parameters.Add(New SqlParameter("@fk_OffenderForce", SqlDbType.Int, 4))        ' 1
            myCMD.Parameters.Add(New SqlParameter("@IsInjured", SqlDbType.Bit, 1))        ' 1
            myCMD.Parameters.Add(New SqlParameter("@IsArrested", SqlDbType.Bit, 1))        ' 1
            myCMD.Parameters.Add(New SqlParameter("@IsForceUsed", SqlDbType.Bit, 1))        ' 1
            myCMD.Parameters.Add(New SqlParameter("@IsTrespasser", SqlDbType.Bit, 1))        ' 1
            myCMD.Parameters.Add(New SqlParameter("@IsRestrained", SqlDbType.Bit, 1))        ' 1
            myCMD.Parameters.Add(New SqlParameter("@SSNumber", SqlDbType.VarChar, 40))        ' 1
            myCMD.Parameters.Add(New SqlParameter("@ForceComments", SqlDbType.VarChar, 500))        ' 1
            myCMD.Parameters.Add(New SqlParameter("@Notes", SqlDbType.VarChar, 500))        ' 1
            myCMD.Parameters.Add(New SqlParameter("@RecordDate", SqlDbType.SmallDateTime, 8))        ' 1
            myCMD.Parameters.Add(New SqlParameter("@BusinessNumber", SqlDbType.VarChar, 50))        ' 1
            myCMD.Parameters.Add(New SqlParameter("@EncryptionKey", SqlDbType.VarChar, 50))        ' 1


            ' As in InsertEntity, this label is set before the date-of-birth check. If that check
            ' exits, nothing is inserted or deleted and the page is not reloaded.
            lblRecordDate.Text = ZENMERELTimeFormat.formatZENMERELDateTime(ZENMERELGlobals.GetClientDate, False)

            With myCMD.Parameters
                .Item("@EncryptionKey").Value = ZENMERELGlobals.EncryptionKey
                .Item("@RecordDate").Value = ZENMERELGlobals.GetClientDate

                .Item(0).Value = Session("userguid")
                .Item(1).Value = New Guid(Me.ViewState("reportid").ToString)

                ' Contact type, physical description, agency and flag parameters are deliberately
                ' left unset here. Only the name and date of birth carry over into the new record.
                .Item(3).Value = Me.ViewState("EntityTypeId")
                .Item(4).Value = Me.tbFirstName.Text
                .Item(5).Value = Me.tbMiddleName.Text
                .Item(6).Value = Me.tbLastName.Text

                If Not dateDOB.xIsEmpty Then
                    If dateDOB.xDate < dateDOB.MinDate Or dateDOB.xDate > Date.Today.Date Then
                        Exit Sub
                    End If

                    .Item(7).Value = dateDOB.xDate.ToString("M/d/yyyy")
                End If


            End With

            Try
                SqlConnection1.Open()
                ' The new id goes into view state before the detail saves run. Any of them that
                ' read "entityid" therefore see the new record, not the one being replaced.
                Dim newEntityId As Integer = CInt(myCMD.ExecuteScalar())
                Me.ViewState.Add("entityid", newEntityId)

                ' Each checkbox decides whether its detail is saved for the new record. All of
                ' these saves share the one open connection, which is closed once they are done.
                If cbIncludeArrest.Checked Then
                    SaveArrestInfo(SqlConnection1)
                End If

                If cbIncludeInjury.Checked Then
                    SaveInjuryInfo(SqlConnection1)
                End If

                If cbIncludeRestrain.Checked Then
                    SaveRestrainInfo(SqlConnection1)
                End If

                If cbIncludeTrespass.Checked Then
                    SaveTrespassInfo(SqlConnection1)
                End If

                If cbIncludeForce.Checked Then
                    SaveUsedForcedDetail(SqlConnection1)
                End If

                SqlConnection1.Close()

            Finally
                If SqlConnection1.State = ConnectionState.Open Then
                    SqlConnection1.Close()
                End If
            End Try

            Dim entityDeleteCmd As New SqlCommand

            ' An earlier id of 0 means there is no prior record to remove.
            If currentEntityId <> 0 Then


                entityDeleteCmd.CommandText = "dbo.[EntityDelete]"
                entityDeleteCmd.CommandType = System.Data.CommandType.StoredProcedure

                entityDeleteCmd.Connection = SqlConnection1
                entityDeleteCmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))                 ' 0
                entityDeleteCmd.Parameters.Add(New SqlParameter("@pk_Entity", SqlDbType.Int, 4))                 ' 1

                ' The earlier record is deleted in its own open/close cycle, after the insert's
                ' connection has been closed.
                entityDeleteCmd.Parameters(0).Value = Session("userguid")
                entityDeleteCmd.Parameters(1).Value = currentEntityId

                Try
                    SqlConnection1.Open()
                    entityDeleteCmd.ExecuteNonQuery()

                    SqlConnection1.Close()

                Finally
                    If SqlConnection1.State = ConnectionState.Open Then
                        SqlConnection1.Close()
                    End If

                End Try

            End If

        End If

        ' The page is reloaded from the database so the controls show the new record. The
        ' connection is opened only around LoadPhoneData; the other two loads run with it closed.
        LoadEntity()

        SqlConnection1.Open()
        LoadPhoneData()
        SqlConnection1.Close()
        LoadAddressData()

    End Sub


#End Region

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
End Class
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
