' Lets a user choose an output format and then shows an entity rap sheet report in an
' ActiveReports web viewer. On first load it applies skin images, shows a company name read from
' the database, and copies the query-string identity values into ViewState, with the viewer
' hidden. Clicking print reads those ViewState values back, fills a data driver with them plus
' session and application settings, runs the report and hides the main form table. Printing
' therefore depends on the first load having stored "masterid" and the name values.
Imports DataDynamics.ActiveReports.Export
Imports DataDynamics.ActiveReports.Export.Html
Imports DataDynamics.ActiveReports.Export.Xls
Imports DataDynamics.ActiveReports
Imports ZENMERELDataDriver.EntityRapSheet
Imports DataDynamics.ActiveReports.Export.Pdf

Public Class EntityRapSheetPrint
    Inherits BasePage
    Dim _selectedformat As String
    ''' <summary>
    ''' These fields hold values only for the current request; a postback builds a new page
    ''' instance, so the click handler reads ViewState instead.
    ''' </summary>
    Dim _fname, _mname, _lname, _dob, _entityId As String

    Protected Overrides Sub Page_PreInit(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then

            LoadSkin()
            GetCompanyName()

            ' Throws if "mid" is missing (ToString on Nothing) or not an integer, so the page
            ' needs a numeric mid on first load.
            ViewState.Add("masterid", Integer.Parse(Request.Params("mid").ToString))

            _fname = Request.Params("fname")
            _mname = Request.Params("mname")
            _lname = Request.Params("lname")
            _dob = Request.Params("dob")
            _entityId = Request.Params("entityId")

            ViewState.Add("fname", _fname)
            ViewState.Add("mname", _mname)
            ViewState.Add("lname", _lname)
            ViewState.Add("dob", _dob)
            ViewState.Add("entityId", _entityId)

            ' Stays hidden until btnPrint_Click shows it, so no report renders before a format is
            ' chosen.
            WebViewer1.Visible = False

        End If

    End Sub
    Sub LoadSkin()
        Dim oCell As HtmlControls.HtmlTableCell
        Dim oImage As HtmlControls.HtmlImage

        oCell = CType(Me.FindControl("TD1"), HtmlControls.HtmlTableCell)
        Dim oCell2 As HtmlControls.HtmlTableCell
        oCell2 = CType(Me.FindControl("TD2"), HtmlControls.HtmlTableCell)
        Dim oCell3 As HtmlControls.HtmlTableCell
        oCell3 = CType(Me.FindControl("TD3"), HtmlControls.HtmlTableCell)

        oImage = CType(Me.FindControl("Img1"), HtmlControls.HtmlImage)
        ' Paths combine application path, theme and the session skin name, so a skin "Blue" gives
        ' ".../Skins/Blue/images/ent_ui_01.jpg".
        oImage.Src = Request.ApplicationPath & "/App_Themes/" & ThemeName & "/Skins/" & Session("skinname") & "/images/ent_ui_01.jpg"
        oCell.Attributes.Item("background") = Request.ApplicationPath & "/App_Themes/" & ThemeName & "/Skins/" & Session("skinname") & "/images/ent_ui_02.jpg"
        oCell2.Attributes.Item("background") = Request.ApplicationPath & "/App_Themes/" & ThemeName & "/Skins/" & Session("skinname") & "/images/ent_ui_03.jpg"

    End Sub
    Sub GetCompanyName()


        Dim oDataReader As SqlClient.SqlDataReader
        Dim oConnection As New SqlClient.SqlConnection(Application("SQLConnectionString"))
        Dim oCommand As New SqlClient.SqlCommand
        Dim oImage As ImageDecoder
        oImage = New ImageDecoder

        oCommand.CommandText = "dbo.[CompanyDataGet]"
        oCommand.CommandType = CommandType.StoredProcedure
        oCommand.Connection = oConnection
        oDataReader = Nothing

        Try
            oConnection.Open()
            oDataReader = oCommand.ExecuteReader
            If oDataReader.Read Then
                ' Only the first column of the first row is used, and the session keeps the first
                ' name it ever stored.
                lblCompanyName.Text = oImage.DecryptString(CType(oDataReader(0), Byte()))
                If Session("companyname") Is Nothing Then
                    Session("companyname") = lblCompanyName.Text
                End If
                Dim i As Integer
                i = Len(lblCompanyName.Text)
                ' Size by name length: under 20 gives XLarge, 20 to 40 Medium, 41 to 60 Large,
                ' over 60 Medium; a 70-character name is set Large and then overridden to Medium.
                lblCompanyName.Font.Size = New FontUnit(FontSize.Medium)
                If i < 20 Then
                    lblCompanyName.Font.Size = New FontUnit(FontSize.XLarge)
                End If
                If i > 40 Then
                    lblCompanyName.Font.Size = New FontUnit(FontSize.Large)
                End If
                If i > 60 Then
                    lblCompanyName.Font.Size = New FontUnit(FontSize.Medium)
                End If
            End If
            oConnection.Close()
        Finally
            ' Runs even if Open or ExecuteReader throws, so the reader and connection are closed
            ' on every path.
            If Not oDataReader Is Nothing Then
                If Not oDataReader.IsClosed Then
                    oDataReader.Close()
                End If
            End If
            If oConnection.State <> ConnectionState.Closed Then
                oConnection.Close()
            End If
        End Try

    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click

        WebViewer1.Visible = True
        _selectedformat = RadioButtonList1.SelectedValue

        ' No selection defaults to Acrobat; a value other than the three cases leaves the viewer
        ' type unchanged.
        If String.IsNullOrEmpty(_selectedformat) Then
            WebViewer1.ViewerType = DataDynamics.ActiveReports.Web.ViewerType.AcrobatReader
        Else
            Select Case _selectedformat
                Case "pdf"
                    WebViewer1.ViewerType = DataDynamics.ActiveReports.Web.ViewerType.AcrobatReader
                Case "html"
                    WebViewer1.ViewerType = DataDynamics.ActiveReports.Web.ViewerType.HtmlViewer
                Case "screen"
                    WebViewer1.ViewerType = DataDynamics.ActiveReports.Web.ViewerType.FlashViewer
            End Select
        End If

        Dim oDataDriver As New EntityRapSheetDataDriver
        ' CInt throws if ViewState lost "masterid", as happens if the first load never ran.
        oDataDriver.MasterNameID = CInt(ViewState("masterid"))
        oDataDriver.IsContactFinalReport = True
        oDataDriver.Fname = CStr(ViewState("fname"))
        oDataDriver.Mname = CStr(ViewState("mname"))
        oDataDriver.Lname = CStr(ViewState("lname"))
        oDataDriver.Dob = CStr(ViewState("dob"))
        oDataDriver.EntityId = CStr(ViewState("entityId"))

        oDataDriver.ServerMappedPath = Server.MapPath("~\Data")
        oDataDriver.SessionID = Session.SessionID
        ' CInt fails if "userguid" is absent or not numeric in the session.
        oDataDriver.Fk_User = CInt(Session("userguid"))
        oDataDriver.ConnectionString = Application("SQLConnectionString")

        ' Populate must run before Report is read, since the viewer takes whatever report the
        ' driver holds afterwards.
        oDataDriver.Populate()
        WebViewer1.Report = oDataDriver.Report
        WebViewer1.Report.Run()


        ' Hides the form table so only the viewer output is visible after printing.
        tblmain.Style.Add("display", "none")

    End Sub
End Class
