Imports System.Data.SqlClient
Imports JalteNor
Imports System.Web.UI.WebControls

Partial Public Class MasterPagePopup
    Inherits System.Web.UI.MasterPage

#Region "Navigation Events"
    Public Delegate Sub NavigateSaveEventHandler()
    Public Delegate Sub ReportFinishEventHandler()
    Public Delegate Sub ReportCloseEventHandler()
    Public Delegate Sub ReportSaveEventHandler()
    Public Delegate Sub ReportDeleteEventHandler()
    Public Delegate Sub ReportMarkCompleteEventHandler()

    Public Delegate Sub SideButtonSaveClickEventHandler()
    Public Delegate Sub SideButtonCancelTicketEventHandler()
    Public Delegate Sub SideButtonDeleteClickEventHandler()
    Public Delegate Sub SideButtonReleasePropertyEventHandler()
    Public Delegate Sub SideButtonMarkPaidEventHandler()
    Public Delegate Sub SideButtonMarkUnpaidEventHandler()

#End Region

#Region "Enum"
    ''' <summary>
    ''' Values are set explicitly and do not follow declaration order. For example, 22 comes right
    ''' after 9, and 59 sits between 47 and 10. A new member needs a number not already used.
    ''' </summary>
    Public Enum ControlType
        CESITextBox = 1
        CESIDropDown = 2
        CESIDropDownTree = 3
        CESICheckBox = 4
        CESIDatePicker = 5
        CESITimePicker = 6
        CESIDateTimePicker = 7
        CESITree = 8
        CESIBanner = 9
        CESINewTimePicker = 22

        CESIQuickDateRange = 23

        CESIAgency = 27
        CESIForce = 28
        CESITreeIncident = 26
        CESIAutoTypeTextbox = 30
        CESIQuickDate = 32
        CESIAutoTypeTextBoxLocation = 33
        CESIAutoTypeTextBoxLocationButton = 36
        CESIAutoTypeTextBoxIncidentTypesButton = 37
        CESIAutoTypeTextBoxIncidentTypes = 35
        CESIAutoTypeTextBoxLocationLabel = 38
        CESIAutoTypeTextBoxIncidentTypesLabel = 39
        CESIForceButton = 40
        CESIAgencyButton = 41

        CESIAutotypetextboxButton = 42
        CESIAutotypetextboxLabel = 43
        CESIAutotypetextboxFineAmountLabel = 44
        CESITreeQuickCodeLabel = 45
        CESITreeIncidentQuickCodeLabel = 46
        CESITreeIncidentIncidentLabel = 47
        CESITreeLocation = 59

        TextBox = 10
        DropDown = 11
        CheckBox = 12
        RadioButton = 13
        Label = 14
        Button = 15
        LinkButton = 16
        CheckBoxList = 24
        RadioList = 25
        ListBox = 29
        HyperLink = 34
        Panel = 60
        HtmlTextBox = 17
        HtmlDropDown = 18
        HtmlCheckBox = 19
        HtmlRadioButton = 20
        HtmlButton = 21
        HtmlFileInput = 31 'Attachment
        SideButtonSave = 50
        SideButtonDelete = 51
        SideButtonRelease = 52
        SideButtonPaid = 53
        SideButtonUnPaid = 54
        SideButtonCancelTicket = 55
        SideButtonPrintTrespass = 56

    End Enum
#End Region

#Region "Control Class"
    ''' <summary>
    ''' Field holds one row of GetControlsList describing how a form control is configured for this
    ''' page.
    ''' </summary>
    Private Class Field
        Public Property ControlName As String
        Public Property ControlId As String
        Public Property ControlType As String
        Public Property IsVisible As Boolean
        Public Property IsRequired As Boolean
        Public Property ControlLabelId As String
        Public Property CustomLabel As String

    End Class
#End Region

    Private Sub getControls()

        ' This needs the application-level SQLConnectionString entry to be set.
        Dim objConnection As New SqlClient.SqlConnection(Page.Application("SQLConnectionString"))
        Dim objCommand As New SqlClient.SqlCommand
        objCommand.CommandText = "[dbo].[GetControlsList]"
        objCommand.CommandType = CommandType.StoredProcedure
        objCommand.Connection = objConnection

        objCommand.Parameters.Add(New SqlParameter("@GroupId", SqlDbType.Int, 4))
        If Request.Params("groupid") IsNot Nothing Then
            ' A non-numeric groupid makes Convert.ToInt32 throw a FormatException.
            objCommand.Parameters(0).Value = Convert.ToInt32(Request.Params("groupid").ToString())
        Else
            LoggedInuser = Session("LoggedInUser")

            If Request.Params("reportid") IsNot Nothing Then
                ' A reportid that is not a Guid makes the Guid constructor throw here.
                objCommand.Parameters(0).Value = LoggedInuser.GetGroupID(New Guid(Request.Params("reportid").ToString()))
            End If

            objCommand.Parameters(0).Value = ViewState("groupid")
        End If

        objCommand.Parameters.Add(New SqlParameter("@PageUrl", SqlDbType.VarChar, 500))
        objCommand.Parameters(1).Value = getPageName()
        objCommand.Parameters.Add(New SqlParameter("@ModuleId", SqlDbType.Int, 4))
        objCommand.Parameters(2).Value = ModuleId
        objCommand.Parameters.Add(New SqlParameter("@IsAllPages", SqlDbType.Bit))
        objCommand.Parameters(3).Value = IsAllPages
        Dim objDataReader As SqlDataReader = Nothing

        Dim objField As Field
        Try
            objConnection.Open()
            objDataReader = objCommand.ExecuteReader()

            While objDataReader.Read()
                objField = New Field
                objField.ControlId = objDataReader("FieldControlId")

                ' Null text columns become empty strings and null flags become False, so every
                ' Field is fully populated.
                If objDataReader("DisplayName") IsNot DBNull.Value Then
                    objField.ControlName = objDataReader("DisplayName")
                Else
                    objField.ControlName = String.Empty
                End If

                If objDataReader("FieldControlType") IsNot DBNull.Value Then
                    objField.ControlType = objDataReader("FieldControlType")
                Else
                    objField.ControlType = String.Empty
                End If

                If objDataReader("IsVisible") IsNot DBNull.Value Then
                    objField.IsVisible = objDataReader("IsVisible")
                Else
                    objField.IsVisible = False
                End If

                If objDataReader("IsRequired") IsNot DBNull.Value Then
                    objField.IsRequired = objDataReader("IsRequired")
                Else
                    objField.IsRequired = False
                End If

                If objDataReader("FieldControlLabelId") IsNot DBNull.Value Then
                    objField.ControlLabelId = objDataReader("FieldControlLabelId")
                Else
                    objField.ControlLabelId = String.Empty
                End If

                If objDataReader("CustomLabel") IsNot DBNull.Value Then
                    objField.CustomLabel = objDataReader("CustomLabel")
                Else
                    objField.CustomLabel = String.Empty
                End If


                ' Each row goes to exactly one list: server controls to ServerControlList,
                ' everything else to CleintControlList. Both lists must be created before
                ' getControls runs.
                If objDataReader("IsServerControl") Then
                    ServerControlList.Add(objField)
                Else
                    CleintControlList.Add(objField)
                End If
            End While

        Finally
            If objConnection.State = ConnectionState.Open Then objConnection.Close()
            If objDataReader IsNot Nothing AndAlso Not objDataReader.IsClosed Then objDataReader.Close()
        End Try

    End Sub

    Public Function GetReportType(ByVal reportId As String) As Array

        Dim objConnection As New SqlClient.SqlConnection(Page.Application("SQLConnectionString"))
        Dim objCommand As New SqlClient.SqlCommand
        Dim grpId As Integer
        objCommand.CommandText = "dbo.[ReportInfoGet]"
        objCommand.CommandType = CommandType.StoredProcedure
        objCommand.Connection = objConnection
        objCommand.Parameters.Add(New SqlParameter("@pk_Report", SqlDbType.UniqueIdentifier, 16))
        ' This Guid conversion sits outside the Try, so a malformed reportId throws to the caller
        ' instead of returning the defaults.
        objCommand.Parameters(0).Value = New Guid(reportId)
        ' This has an upper bound of 3, so it holds four slots: 0 is the report type id, 1 is the
        ' groupname column, 2 is fk_Status and 3 is fk_group.
        Dim ReportInfoArr(3) As Object
        Dim ReportTypeid As Integer = 0
        Dim reportName As String = String.Empty
        Dim reportStatus As String = String.Empty
        Dim objDataReader As SqlDataReader
        Dim ex As SqlException
        grpId = -1

        Try
            objConnection.Open()
            objDataReader = objCommand.ExecuteReader()
            objDataReader.Read()
            reportStatus = objDataReader("fk_Status")
            ReportTypeid = Integer.Parse(objDataReader("fk_ReportType"))
            reportName = objDataReader("groupname")
            grpId = CInt(objDataReader("fk_group"))
            objDataReader.Close()
            objConnection.Close()
        Catch ex
        End Try
        ReportInfoArr(0) = ReportTypeid
        ReportInfoArr(1) = reportName
        ReportInfoArr(2) = reportStatus
        ReportInfoArr(3) = grpId
        Return ReportInfoArr
    End Function

    Public Sub LoadGroupInfo()

        Dim objConnection As New SqlClient.SqlConnection(Page.Application("SQLConnectionString"))
        Dim objCommand As New SqlClient.SqlCommand
        objCommand = New SqlClient.SqlCommand
        objCommand.CommandText = "dbo.[GroupInformationGet]"
        objCommand.CommandType = CommandType.StoredProcedure
        objCommand.Connection = objConnection
        objCommand.Parameters.Add(New SqlParameter("@fk_Group", SqlDbType.Int, 4))
        objCommand.Parameters(0).Value = ReportGroupID
        objConnection.Open()
        ' CloseConnection makes closing the reader also close the connection, so no separate Close
        ' is needed.
        Dim objDataReader As SqlDataReader = objCommand.ExecuteReader(CommandBehavior.CloseConnection)
        ' If the group has no row, the three Has flags keep whatever values they held before.
        If objDataReader.Read() Then
            ' Columns are read by ordinal (1, 5 and 7), so this depends on the column order
            ' GroupInformationGet returns. A non-null value means the group defines that item.
            If objDataReader(1) IsNot DBNull.Value Then
                HasGroupLocation = True
            Else
                HasGroupLocation = False
            End If
            If objDataReader(5) IsNot DBNull.Value Then
                HasGroupIncidentType = True
            Else
                HasGroupIncidentType = False
            End If
            If objDataReader(7) IsNot DBNull.Value Then
                HasGroupViolation = True
            Else
                HasGroupViolation = False
            End If
        End If
        objDataReader.Close()
    End Sub
End Class
