' Shows a popup that tells the user which release they run and whether a newer one is published.
' On first load, CompareReleaseVersions reads the running version from the database and the latest
' version from a remote XML release file. It stores both in session, and Page_Load then reads them
' back to build the label. The compare call must therefore run before the session reads.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls

Public Class VersionPopUp
    Inherits System.Web.UI.Page

    Protected WithEvents pnlEdit As Global.System.Web.UI.WebControls.Panel

    Protected WithEvents trTo As Global.System.Web.UI.HtmlControls.HtmlTableRow

    Protected WithEvents lblVersionMsg As Global.System.Web.UI.WebControls.Label

    Protected WithEvents HyperLink1 As Global.System.Web.UI.WebControls.HyperLink

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        If Not IsPostBack Then

            Dim oMaster As MasterPageModule = DirectCast(Master, MasterPageModule)
            oMaster.WindowTitle = "Check Version"

            CompareReleaseVersions()

            Dim strNewReleaseVersion As String = CType(Session.Item("NewReleaseVersion"), String)
            Dim strCurrentReleaseVersion As String = CType(Session.Item("RunningReleaseVersion"), String)

            lblVersionMsg.Text = "Your version is " & strCurrentReleaseVersion & "."
            ' Example: running "2.1" and feed "2.2" gives "Your version is 2.1. Version 2.2 is
            ' available."
            If strNewReleaseVersion <> strCurrentReleaseVersion Then
                lblVersionMsg.Text &= " Version " & strNewReleaseVersion & " is available."
            End If

        End If

    End Sub

    Private Sub CompareReleaseVersions()

        Dim cmdRunningVersion As New SqlClient.SqlCommand,
            conVersion As New SqlClient.SqlConnection(System.Convert.ToString(Application.Item("SQLConnectionString"))),
            strRunningVersion As String

        With cmdRunningVersion
            .Connection = conVersion
            .CommandType = CommandType.StoredProcedure
            .CommandText = "DataGet"

            Try
                .Parameters.Add("@dataType", SqlDbType.VarChar, 50)
                conVersion.Open()
                .Parameters(0).Value = "RunningReleaseVersion"
                strRunningVersion = CType(.ExecuteScalar, String)
            Finally
                conVersion.Close()
            End Try
        End With


        Dim strLatestReleaseURL As String = "http://www.product-updates.example/enterprise/Release.xml"
        Dim xDocVersion As New System.Xml.XmlDocument
        ' With no resolver, the XML load does not fetch external DTDs or entities.
        xDocVersion.XmlResolver = Nothing
        Dim strReleaseVersion As String

        Try
            xDocVersion.Load(strLatestReleaseURL)

            Dim xNodesVersion As System.Xml.XmlNodeList = xDocVersion.GetElementsByTagName("Version")

            ' Only the first Version element is used.
            strReleaseVersion = xNodesVersion.Item(0).InnerText
        Catch x As Exception
            ' Any load or parse failure, including a missing Version element, falls back to the
            ' running version, so no update is announced.
            strReleaseVersion = strRunningVersion
        End Try


        ' Session.Add replaces existing keys, so each first load refreshes both values.
        Session.Add("NewReleaseVersion", strReleaseVersion)
        Session.Add("RunningReleaseVersion", strRunningVersion)

    End Sub

End Class
