' On each load, seeds a hidden field with an empty report XML skeleton and copies an
' application-wide screen-maximize setting into another hidden field.
Imports Telerik.Web.UI
Imports System.Data.SqlClient
Public Class ReportOffline
    Inherits System.Web.UI.Page
    Protected ApplicationPath As String
    Protected connectionCheck As CustomHttpHandlerRequestType = CustomHttpHandlerRequestType.ConnectionCheck

#Region "Page_Load"
    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' There is one empty section element per report part under the Report root. With no
        ' postback check, this overwrites the field on every request, postbacks included.
        hdnXML.Value = "<Report><ReportMainInfo></ReportMainInfo><Contacts></Contacts><Animals></Animals><Vehicles></Vehicles><Properties></Properties><ExternalAgencyInformations></ExternalAgencyInformations><Narratives></Narratives><Clerydata></Clerydata><CustomFields></CustomFields><DigitalMedia></DigitalMedia></Report>"
        hdnStopAutoWindowMaximize.Value = Application.Item("StopAutoScreenMaximize")

    End Sub
#End Region


End Class
