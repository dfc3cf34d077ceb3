Imports System.IO
Imports System.Configuration
Imports DataDynamics.ActiveReports.Export.Pdf
Partial Public Class RunReport
    Inherits System.Web.UI.Page

    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    ''' <summary>
    ''' Runs in PreRender, after any control events, and only on the first GET that carries a
    ''' reportid; postbacks and requests without it leave the viewer empty.
    ''' </summary>
    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.PreRender
        If Not IsPostBack AndAlso Request.Params("reportid") IsNot Nothing Then
            Dim aReport As New UberReport()
            aReport.CONNECTIONSTRING = CType(Application("SQLConnectionString"), String)
            aReport.SESSIONID = Session.SessionID
            ' CType of a missing "userguid" session value yields 0.
            aReport.FK_USER = CType(Session("userguid"), Integer)
            ' Each flag parameter read below must be present, because calling ToLower on a missing
            ' one raises a NullReferenceException; only the text "true", in any case, sets a flag.
            aReport.IncludeDigitalMedia = (Request("IsShowPhoto").ToLower = "true")
            aReport.HideJuvenileContacts = (Request("IsHideJuvenile").ToLower = "true")
            aReport.PrintAddress = (Request("PrintAddress").ToLower = "true")
            aReport.IncludeSupplementalReports = (Request("IsPrintSupplement").ToLower = "true")
            ' A reportid that is not a valid GUID string makes the Guid constructor throw.
            aReport.pkReport = New System.Guid(Request.Params("reportid"))
            ' These four flags are inverted: IsContacts=true sets PrintContacts to False, and any
            ' other value prints contacts.
            aReport.PrintContacts = Not (Request("IsContacts").ToLower = "true")
            aReport.PrintProperty = Not (Request("IsProperty").ToLower = "true")
            aReport.PrintVehicles = Not (Request("IsVehicles").ToLower = "true")
            aReport.PrintNarrative = Not (Request("IsNarrative").ToLower = "true")
            aReport.PrintJuvenile = (Request("IsJuvenile").ToLower = "true")
            aReport.PrintSynopsisInsteadFullNarrative = (Request("IsFullNarrative").ToLower = "true")
            aReport.IncludeReviewerList = (Request("IsPrintReviewers").ToLower = "true")
            aReport.PrintSSN = (Request("PrintSSN").ToLower = "true")
            aReport.SupplementIDs = Request("SupplementIDs").ToString()
            ' An absent format defaults to AcrobatReader, while an unrecognised value leaves the
            ' viewer type unchanged.
            If Request.Params("format") IsNot Nothing Then
                Select Case Request.Params("format")
                    Case "pdf"
                        WebViewer1.ViewerType = DataDynamics.ActiveReports.Web.ViewerType.AcrobatReader
                    Case "html"
                        WebViewer1.ViewerType = DataDynamics.ActiveReports.Web.ViewerType.HtmlViewer
                    Case "screen"
                        WebViewer1.ViewerType = DataDynamics.ActiveReports.Web.ViewerType.RawHtml
                End Select
            Else
                WebViewer1.ViewerType = DataDynamics.ActiveReports.Web.ViewerType.AcrobatReader
            End If

            ' MapPath resolves "Data" relative to this page's folder.
            aReport.ServerMappedPath = Server.MapPath("Data")
            aReport.Run()

            ' A missing or empty specialPdfExport setting converts to False, so the PDF goes
            ' through the viewer unless the setting is true and format is exactly "pdf".
            If Convert.ToBoolean(ConfigurationManager.AppSettings("specialPdfExport")) AndAlso Request.Params("format") = "pdf" Then
                Dim ms As New MemoryStream
                Dim aPdfExport As PdfExport = New PdfExport()
                aPdfExport.Export(aReport.Document, ms)

                ' The exported PDF stream replaces any earlier one held under "PDFStream".
                If Session("PDFStream") Is Nothing Then
                    Session.Add("PDFStream", ms)
                Else
                    Session("PDFStream") = ms
                End If
                Dim dtNow As DateTime = DateTime.Now
                ' The name uses the 12-hour "hh", so 15:05:09 and 03:05:09 both give "030509";
                ' Redirect also ends this response.
                Response.Redirect("TempReports\Report-" + Format$(dtNow, "yyyy") + "-" + Format$(dtNow, "MM") + "-" + Format$(dtNow, "dd") + "-" + Format$(dtNow, "hhmmss") + ".pdf")
            Else
                WebViewer1.Report = aReport
            End If
        End If
    End Sub

End Class
