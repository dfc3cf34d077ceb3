''' <summary>
''' The rap sheet that EntityRapSheetDataDriver builds: bound to the driver's DataSet with MainInfo
''' as its DataMember, it prints the person's profile and, unless PrintAddress is False, the
''' Addresses and AddressHistory tables of the same DataSet through their subreports; then the person's
''' reports (ContactHistory, with the charges in IncidentTypes), aliases, phones, cautions and features.
''' </summary>
Public Class EntityRapSheetReport
    Inherits EntityAuxillaryReport

    ''' <summary>
    ''' The layout and control fields are loaded in the constructor, so they exist before a caller
    ''' sets PrintAddress and before ReportStart runs.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeReport()
    End Sub

#Region "Properties"
    Private _servermappedpath As String
    ''' <summary>
    ''' True unless the caller sets it to False before the report runs; False hides the whole
    ''' address part.
    ''' </summary>
    Private _printaddress As Boolean = True

    Public Property ServerMappedPath() As String
        Get
            Return _servermappedpath
        End Get
        Set(ByVal Value As String)
            _servermappedpath = Value
        End Set
    End Property

    Public Property PrintAddress() As Boolean
        Get
            Return _printaddress
        End Get
        Set(ByVal Value As Boolean)
            _printaddress = Value
        End Set
    End Property
#End Region

    Private Sub EntityRapSheetReport_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ReportStart
        ' The DataSource must already be a DataSet when the report starts, or the cast fails.
        ' UberDataset is set before the subreports are created because AddressesReport reads it
        ' from this parent.
        Me.UberDataset = CType(Me.DataSource, DataSet)
        Me.ReportType = EntityReportType.EntityRapSheet

        If PrintAddress Then
            ' AddressesReport is given no DataSource here and takes its data from the parent,
            ' while the history subreport is bound directly to the AddressHistory table.
            subAddresses.Report = New AddressesReport
            Dim history As New AddressHistoryReport
            history.DataSource = Me.UberDataset
            history.DataMember = "AddressHistory"
            subAddressHistory.Report = history
        Else
            ' With PrintAddress False, the four address text boxes and both address subreports are
            ' hidden, so no address data is printed.
            txtStreetAddress.Visible = False
            txtCity.Visible = False
            txtState.Visible = False
            txtZip.Visible = False
            subAddresses.Visible = False
            subAddressHistory.Visible = False
        End If
        ' Each ListReport gets a title, a table looked up by name in the same DataSet and the
        ' column names to print, so the DataSet must contain all five tables.
        With Me.UberDataset.Tables
            subReports.Report = New ListReport("Reports", .Item("ContactHistory"), "ReferenceNumber", "ReportType", "ContactType", "ReportDate", "IncidentTypes")
            subAliases.Report = New ListReport("Aliases", .Item("Aliases"), "otherNameType", "Name")
            subPhones.Report = New ListReport("Phones", .Item("Phones"), "PhoneType", "PhoneNumber")
            subCautions.Report = New ListReport("Cautions", .Item("Cautions"), "CautionType", "Note")
            subFeatures.Report = New ListReport("Features", .Item("Features"), "DistinguishingFeature", "Description")
        End With
    End Sub

#Region "ActiveReports Designer generated code"
    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader = Nothing
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail = Nothing
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter = Nothing
    Private txtStreetAddress As DataDynamics.ActiveReports.TextBox = Nothing
    Private txtCity As DataDynamics.ActiveReports.TextBox = Nothing
    Private txtState As DataDynamics.ActiveReports.TextBox = Nothing
    Private txtZip As DataDynamics.ActiveReports.TextBox = Nothing
    Private subAddresses As DataDynamics.ActiveReports.SubReport = Nothing
    Private subAddressHistory As DataDynamics.ActiveReports.SubReport = Nothing
    Private subReports As DataDynamics.ActiveReports.SubReport = Nothing
    Private subAliases As DataDynamics.ActiveReports.SubReport = Nothing
    Private subPhones As DataDynamics.ActiveReports.SubReport = Nothing
    Private subCautions As DataDynamics.ActiveReports.SubReport = Nothing
    Private subFeatures As DataDynamics.ActiveReports.SubReport = Nothing
    Public Sub InitializeReport()
        ' Controls are taken by position in the Detail section of the .rpx.
        Me.LoadLayout(Me.GetType(), "JalveZo.EntityRapSheetReport.rpx")
        Me.PageHeader = CType(Me.Sections("PageHeader"), DataDynamics.ActiveReports.PageHeader)
        Me.Detail = CType(Me.Sections("Detail"), DataDynamics.ActiveReports.Detail)
        Me.PageFooter = CType(Me.Sections("PageFooter"), DataDynamics.ActiveReports.PageFooter)
        ' The indexes are positions in the Detail section of the .rpx: 3 to 6 are the address text
        ' boxes and 20 to 26 the subreports. If the layout is reordered, these casts fail or pick
        ' up the wrong control.
        Me.txtStreetAddress = CType(Me.Detail.Controls(3), DataDynamics.ActiveReports.TextBox)
        Me.txtCity = CType(Me.Detail.Controls(4), DataDynamics.ActiveReports.TextBox)
        Me.txtState = CType(Me.Detail.Controls(5), DataDynamics.ActiveReports.TextBox)
        Me.txtZip = CType(Me.Detail.Controls(6), DataDynamics.ActiveReports.TextBox)
        Me.subAddresses = CType(Me.Detail.Controls(20), DataDynamics.ActiveReports.SubReport)
        Me.subAddressHistory = CType(Me.Detail.Controls(21), DataDynamics.ActiveReports.SubReport)
        Me.subReports = CType(Me.Detail.Controls(22), DataDynamics.ActiveReports.SubReport)
        Me.subAliases = CType(Me.Detail.Controls(23), DataDynamics.ActiveReports.SubReport)
        Me.subPhones = CType(Me.Detail.Controls(24), DataDynamics.ActiveReports.SubReport)
        Me.subCautions = CType(Me.Detail.Controls(25), DataDynamics.ActiveReports.SubReport)
        Me.subFeatures = CType(Me.Detail.Controls(26), DataDynamics.ActiveReports.SubReport)
    End Sub
#End Region

End Class
