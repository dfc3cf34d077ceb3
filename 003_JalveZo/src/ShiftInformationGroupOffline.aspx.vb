Imports System.Data.SqlClient
Imports System.Xml

Partial Class ShiftInformationGroupOffline
    Inherits System.Web.UI.Page


    Private WithEvents MPM As MasterPageModuleOffline

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        MPM = Me.Master
        MPM.HideHeader = True
        MPM.PageUrl = "/Modules/EventShift/ShiftInformationGroup.aspx"
        PeterBlum.PetersDatePackage.Globals.Page.Licensing = "YOUR-LICENSE-KEY"
        SqlConnection1 = New SqlConnection(CStr(Application("SQLConnectionString")))
        ModuleToolBar1.SetButtonVisibility("Print", False)
        ModuleToolBar1.SetButtonVisibility("Close", False)

        ''''''''''''''''''''''''''''''''''''''''''''''
        ''''check request parameters
        ''''''''''''''''''''''''''''''''''''''''''''''
        If Request.Params("groupid") <> String.Empty Then
            ' Integer.Parse throws if groupid is not a whole number.
            GetGroupName(Integer.Parse(Request.Params("groupid")))
        End If
        If Not IsPostBack Then
            CType(Master, MasterPageModuleOffline).WindowTitle = "Shift Supervisor Narrative"
            CType(Master, MasterPageModuleOffline).WindowImageUrl = CStr("skins/" & Session("skinname") & "/Form/Images/Shift_Log.jpg")
            ' Without an id, groupid must be present; ViewState keeps it for postbacks, where the
            ' query string is not read again.
            If Request.Params("id") = String.Empty Then
                ViewState.Add("groupid", Integer.Parse(Request.Params("groupid").ToString()))
            Else
                ViewState.Add("fkShift", Integer.Parse(Request.Params("id").ToString()))
                ' An existing shift's group is the one its row names.
                Dim shiftCMD As New SqlCommand("dbo.[GroupShiftInformationGet]", SqlConnection1)
                shiftCMD.CommandType = CommandType.StoredProcedure
                shiftCMD.Parameters.AddWithValue("@fk_User", Session("userguid"))
                shiftCMD.Parameters.AddWithValue("@fk_GroupShiftInformation", ViewState("fkShift"))
                Dim shift As New DataTable
                Dim adapter As New SqlDataAdapter(shiftCMD)
                adapter.Fill(shift)
                ViewState.Add("groupid", shift.Rows(0)("fk_Group"))
            End If
        End If
        tbNarrative.MaxLength = 500000
    End Sub

    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As EventArgs) Handles Me.PreRender


        ' Runs after Load has stored groupid in ViewState; on a postback hdnXML keeps what Save wrote.
        If Not IsPostBack Then
            MakeInitialXML()
        End If
    End Sub

    Private Sub ModuleToolBar1_MenuSave() Handles ModuleToolBar1.MenuSave
        SaveXML()
    End Sub

    ''' <summary>
    ''' Writes what was entered into the shift's XML and files it, as the offline client does, as a
    ''' module file in NetworkPath, where ReportSync reads it; a later Save rewrites the same file.
    ''' </summary>
    Private Sub SaveXML()
        Dim xDoc As New XmlDocument
        xDoc.LoadXml(hdnXML.Value)
        Dim root As XmlElement = xDoc.DocumentElement
        Dim shift As XmlElement = CType(root.SelectSingleNode("ShiftInformationGroup"), XmlElement)

        root.SetAttribute("ClientRecordDate", ZENMERELGlobals.GetClientDate().ToString())
        If Not dateShiftStartTime.xIsEmpty Then shift.SelectSingleNode("ShiftStart/Date").InnerText = dateShiftStartTime.xDate.ToShortDateString()
        shift.SelectSingleNode("ShiftStart/Time").InnerText = timeShiftStartTime.Text
        If Not dateShiftEndTime.xIsEmpty Then shift.SelectSingleNode("ShiftEnd/Date").InnerText = dateShiftEndTime.xDate.ToShortDateString()
        shift.SelectSingleNode("ShiftEnd/Time").InnerText = timeShiftEndTime.Text
        shift.SelectSingleNode("Narrative").InnerText = tbNarrative.Text
        hdnXML.Value = root.OuterXml

        If ViewState("filename") Is Nothing Then ViewState("filename") = Guid.NewGuid().ToString("N") & ".xml"
        IO.File.WriteAllText(IO.Path.Combine(ZENMERELGlobals.GetNetworkPath(), CStr(ViewState("filename"))), "<Module>" & hdnXML.Value & "</Module>")
    End Sub

    Private Sub GetGroupName(ByVal groupId As Integer)


        Dim cmd As New SqlCommand
        Dim groupName As String
        With cmd

            .Connection = SqlConnection1
            .CommandType = CommandType.StoredProcedure
            .CommandText = "Groupnameget"
            .Parameters.AddWithValue("@fk_Group", groupId)
        End With

        Try
            SqlConnection1.Open()
            ' If no row comes back, ExecuteScalar returns Nothing and the label shows empty.
            groupName = CStr(cmd.ExecuteScalar())

            SqlConnection1.Close()
        Finally
            ' Closes the connection when Open or ExecuteScalar throws; the exception still
            ' propagates.
            If SqlConnection1.State = ConnectionState.Open Then
                SqlConnection1.Close()
            End If
        End Try
        lblGroupName.Text = groupName

    End Sub
    ''' <summary>
    ''' Makes the default XML. This is to handle situations when our user will create new record
    ''' and the form will not take on any existing values. 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub MakeInitialXML()
        ' The group name sits inside an XML attribute, so & becomes &amp;. Id -1 and IsNew True
        ' mark the record as not yet saved, and every shift field starts empty.
        hdnXML.Value = CStr("<ModuleMainInfo Id=""-1""  GroupId=""" & ViewState("groupid").ToString() & """ " & _
                        "GroupName=""" & ZENMERELGlobals.GetGroupName(Convert.ToInt32(ViewState("groupid"))).Replace("&", "&amp;") & _
                        """ ModuleType=""Shift Information Group"" " & _
                        "ModuleId=""9998"" IsNew= ""True"" Recorder=""" & Session("userfirstName") & Session("userlastName") & _
                        """ RecorderId=""" & Session("userguid") & _
                        """ IsDeleted=""False"" ClientRecordDate=""" & _
                        """ >" & _
                        "	<ShiftInformationGroup>" & _
                        "		<ShiftStart><Date></Date><Time></Time></ShiftStart>" & _
                        "      <ShiftEnd><Date></Date><Time></Time></ShiftEnd>" & _
                        "		<Narrative></Narrative>" & _
                        "	</ShiftInformationGroup>" & _
                        "  </ModuleMainInfo>")


    End Sub


End Class
