' Shows a fixed index of administration pages as a DataList of links with descriptions.
' GetPageLinks builds an in-memory table of 31 rows on the first request and binds it.
' ItemDataBound then turns each data row into a hyperlink to "pageurl.aspx" with its title, plus a
' label holding the description. No database or other external data is read, so adding or removing
' a page here means adding or removing a row in GetPageLinks.
Option Explicit On
Imports System.Web.UI.WebControls

Public Class MiscellaneousConfigs
    Inherits System.Web.UI.Page
#Region " Web Form Designer Generated Code "

    Protected WithEvents Title As System.Web.UI.WebControls.Label
    Protected WithEvents ZENMERELVistazo1 As JalteNor.CESIvistazo
    Protected WithEvents ReportResultRepeater As System.Web.UI.WebControls.DataList
    Protected WithEvents WebFormTemplate1 As Global.ZalleVio.WebFormTemplate

    Private designerPlaceholderDeclaration As System.Object

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub


    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The list is built and bound only on the first request. On postback the DataList is
        ' rebuilt from view state, and GetPageLinks is not called again.
        If Not IsPostBack Then
            GetPageLinks()
        End If

    End Sub
    ''' <summary>
    ''' The links appear in the order the rows are added, not sorted by title or page name. To move
    ''' an entry, move its block.
    ''' </summary>
    Private Sub GetPageLinks()
        Dim resultdt As New DataTable
        Dim dr As DataRow

        ' ItemDataBound reads these columns by position (0, 1, 2), not by name, so their order
        ' here sets what each control shows.
        resultdt.Columns.Add(New DataColumn("pageurl", GetType(String)))
        resultdt.Columns.Add(New DataColumn("Title", GetType(String)))
        resultdt.Columns.Add(New DataColumn("Desc", GetType(String)))

        ' Every block follows the same pattern. NewRow gives a detached row with this schema, the
        ' columns are filled by position, and Rows.Add attaches it. Leaving out Rows.Add would
        ' drop the entry from the list without any error.
        dr = resultdt.NewRow
        dr(0) = "AutomaticSequenceConfig"
        dr(1) = "Automatic Numbering Setup for Reports"
        dr(2) = "Allows setup of custom sequences for reports numbers"
        resultdt.Rows.Add(dr)

        dr = resultdt.NewRow
        dr(0) = "CleryConfig"
        dr(1) = "Clery Report and Incident Configuration"
        dr(2) = "Allows for customization of annual clery report and setup of Clery incidents"
        resultdt.Rows.Add(dr)

        dr = resultdt.NewRow
        ' The first column must be the page's file name without extension, because ItemDataBound
        ' appends ".aspx" to it. The title and description are display text only.
        dr(0) = "CitationPayment"
        dr(1) = "Citation Payment Configuration"
        dr(2) = "Allows for customization of citation payment."
        resultdt.Rows.Add(dr)

        dr = resultdt.NewRow
        dr(0) = "CompanyListConfig"
        dr(1) = "Company List Configuration"
        dr(2) = "Allows entry of common external companies from which the organization receives frequent visitors"
        resultdt.Rows.Add(dr)

        dr = resultdt.NewRow
        dr(0) = "ContactNameProperList"
        dr(1) = "Contact Names Proper List"
        dr(2) = "Allows defining contact names for potential search."
        resultdt.Rows.Add(dr)

        dr = resultdt.NewRow
        dr(0) = "CustomFieldConfig"
        dr(1) = "Custom Field Configuration Per Group"
        dr(2) = "Allows adding and removing custom fields for group"
        resultdt.Rows.Add(dr)

        dr = resultdt.NewRow
        dr(0) = "DatabaseServer"
        dr(1) = "Database Server Configuration"
        dr(2) = "Allows to adding, modifying, and removing Data server for multiple search in system"
        resultdt.Rows.Add(dr)

        dr = resultdt.NewRow
        dr(0) = "ReportDispositionConfig"
        dr(1) = "Disposition Configuration"
        dr(2) = "Allows entry of custom dispositions for the organization's reports"
        resultdt.Rows.Add(dr)

        dr = resultdt.NewRow
        dr(0) = "EntityContactConfig"
        dr(1) = "Entity Contact Configuration"
        dr(2) = "Allows entry of custom contact types"
        resultdt.Rows.Add(dr)

        dr = resultdt.NewRow
        dr(0) = "FieldDefConfig"
        dr(1) = "Field Definition Configuration Per Group"
        dr(2) = "Allows adding and removing fields which should be visible and validated"
        resultdt.Rows.Add(dr)

        dr = resultdt.NewRow
        dr(0) = "GroupPropertyLocationConfig"
        dr(1) = "Group Property Location Configuration"
        dr(2) = "Allows entry of property storage locations throughout the organization for a group"
        resultdt.Rows.Add(dr)

        dr = resultdt.NewRow
        ' The page name and the title need not match. This row links to ImportEntity.aspx but
        ' shows "Import Contacts".
        dr(0) = "ImportEntity"
        dr(1) = "Import Contacts"
        dr(2) = "Allows import contacts into the system"
        resultdt.Rows.Add(dr)

        dr = resultdt.NewRow
        dr(0) = "IncidentTypeMessages"
        dr(1) = "Incident Message Setup"
        dr(2) = "Allows modifying email messages for each incident after you finish a report or after it has been reviewed."
        resultdt.Rows.Add(dr)

        dr = resultdt.NewRow
        dr(0) = "LocationAddressConfig"
        dr(1) = "Location Address Configuration"
        dr(2) = "Allows linking a defined location with a fully qualified street address. The addresses appear only on external reports."
        resultdt.Rows.Add(dr)

        dr = resultdt.NewRow
        dr(0) = "LogoConfig"
        dr(1) = "Logo Configuration"
        dr(2) = "Allows to change logo of company and module with name."
        resultdt.Rows.Add(dr)

        dr = resultdt.NewRow
        ' This row shows "Logo Images" and links to InsertImage.aspx, which is separate from the
        ' LogoConfig row above it.
        dr(0) = "InsertImage"
        dr(1) = "Logo Images"
        dr(2) = "Allows submitting images that can be used by groups as logos"
        resultdt.Rows.Add(dr)

        dr = resultdt.NewRow
        ' Its link resolves to MenuItemsConfig.aspx, the menu item page.
        dr(0) = "MenuItemsConfig"
        dr(1) = "Menu Items Configuration"
        dr(2) = "Allows changing the title of menu item and showing/hiding the menu item."
        resultdt.Rows.Add(dr)

        dr = resultdt.NewRow
        dr(0) = "ModuleAuthentication"
        dr(1) = "Module Authentication"
        dr(2) = "Allows changing module authentication settings."
        resultdt.Rows.Add(dr)

        dr = resultdt.NewRow
        dr(0) = "ModuleConfig"
        dr(1) = "Module Configuration"
        dr(2) = "Allows changing module names."
        resultdt.Rows.Add(dr)

        dr = resultdt.NewRow
        dr(0) = "OdbcConfig"
        dr(1) = "ODBC External Data Configuration"
        dr(2) = "Allows customization of queries against an outside data source."
        resultdt.Rows.Add(dr)

        dr = resultdt.NewRow
        dr(0) = "OnlineReportingGroupReviewerConfig"
        dr(1) = "Online Reporting - Group Reviewer Setup"
        dr(2) = "Allows adding and removing Online Reporting Reviewers for group."
        resultdt.Rows.Add(dr)

        dr = resultdt.NewRow
        dr(0) = "OnlineReportingIncidentConfig"
        dr(1) = "Online Reporting - Incident Type Setup Per Group"
        dr(2) = "Allows adding, modifying, and removing Incident Type from the system"
        resultdt.Rows.Add(dr)

        dr = resultdt.NewRow
        dr(0) = "OnlineReportingValidationConfig"
        dr(1) = "Online Reporting - Validation Configuration Per Group"
        dr(2) = "Allows adding and removing fields which should be validated for Online Reporting"
        resultdt.Rows.Add(dr)

        dr = resultdt.NewRow
        dr(0) = "RemoveReports"
        dr(1) = "Remove or Restore Reports"
        dr(2) = "Allows the restoration or removal of reports in the system"
        resultdt.Rows.Add(dr)

        dr = resultdt.NewRow
        dr(0) = "ReportingConfig"
        dr(1) = "Reporting Configuration"
        dr(2) = "Allows selecting which reports are available to the organization, and their official titles"
        resultdt.Rows.Add(dr)

        dr = resultdt.NewRow
        dr(0) = "ReportingSubModuleConfig"
        dr(1) = "Reporting SubModule Configuration"
        dr(2) = "Allows selection of which report sub-types are available to a report. For example, vehicles in a Towed Vehicle Report."
        resultdt.Rows.Add(dr)

        dr = resultdt.NewRow
        dr(0) = "ReportingSubModuleNameConfig"
        dr(1) = "Reporting SubModule Name Configuration"
        dr(2) = "Allows customization of titles for the sub modules of a report"
        resultdt.Rows.Add(dr)

        dr = resultdt.NewRow
        dr(0) = "ShiftQuestionConfig"
        dr(1) = "Shift Questions Configuration"
        dr(2) = "Allows entry of custom questions that can be answered when an officer submits their shift information"
        resultdt.Rows.Add(dr)

        dr = resultdt.NewRow
        dr(0) = "SystemSettings"
        dr(1) = "System Settings"
        dr(2) = "Allows configuration of system setting such as time zone, daylight savings, Military or AMPM time."
        resultdt.Rows.Add(dr)

        dr = resultdt.NewRow
        dr(0) = "TrespassLetterConfig"
        dr(1) = "Trespass Letter Configuration"
        dr(2) = "Allows entry of official trespass text for print on all trespass advisory reports"
        resultdt.Rows.Add(dr)

        dr = resultdt.NewRow
        ' This is the last row, so the table holds 31 entries when it is bound.
        dr(0) = "ZipCodeConfig"
        dr(1) = "Zip code setup"
        dr(2) = "Allows adding, modifying, and removing zip codes from the system"
        resultdt.Rows.Add(dr)

        ' The table is bound directly and never stored, so changing the list means changing this
        ' method.
        ReportResultRepeater.DataSource = resultdt
        ReportResultRepeater.DataBind()

    End Sub

    ''' <summary>
    ''' Only data items and alternating items carry a row, so header, footer and separator items are
    ''' skipped. Or evaluates both comparisons, which has no effect here.
    ''' </summary>
    Private Sub ReportResultRepeater_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataListItemEventArgs) Handles ReportResultRepeater.ItemDataBound

        If e.Item.ItemType = ListItemType.AlternatingItem Or e.Item.ItemType = ListItemType.Item Then

            Dim drv As DataRowView = DirectCast(e.Item.DataItem, DataRowView)
            Dim lbl As Label
            Dim link As HyperLink
            ' The controls are found by their position in the item template, with 1 as the link
            ' and 3 as the description label. Inserting or reordering template controls changes
            ' which controls these indexes hit.
            lbl = e.Item.Controls(3)
            lbl.Text = CType(drv.Item(2), String)
            link = e.Item.Controls(1)
            link.Text = CType(drv.Item(1), String)
            ' The link is built from pageurl plus ".aspx", so "CleryConfig" yields the relative
            ' link "CleryConfig.aspx".
            link.NavigateUrl = drv.Item(0) & ".aspx"

        End If

    End Sub

End Class
