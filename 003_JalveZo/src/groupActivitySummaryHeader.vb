''' <summary>
''' Loads a layout with a group header label and one detail text box and binds those controls. No
''' data fields or source are set here, so what it prints depends on the layout file and on whatever
''' DataSource and DataMember the caller assigns.
''' </summary>
Public Class groupActivitySummaryHeader
    Inherits DataDynamics.ActiveReports.ActiveReport

    Public Sub New()
        MyBase.New()
        InitializeReport()
    End Sub

#Region "ActiveReports Designer generated code"
    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader = Nothing
    Private WithEvents GroupHeader1 As DataDynamics.ActiveReports.GroupHeader = Nothing
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail = Nothing
    Private WithEvents GroupFooter1 As DataDynamics.ActiveReports.GroupFooter = Nothing
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter = Nothing
    Private Label1 As DataDynamics.ActiveReports.Label = Nothing
    Private TextBox1 As DataDynamics.ActiveReports.TextBox = Nothing
    Public Sub InitializeReport()
        ' The embedded resource name must match exactly, and the two controls are then taken by
        ' position, so their order in the .rpx must stay label first in GroupHeader1 and text box
        ' first in Detail.
        Me.LoadLayout(Me.GetType(), "JalveZo.groupActivitySummaryHeader.rpx")
        Me.PageHeader = CType(Me.Sections("PageHeader"), DataDynamics.ActiveReports.PageHeader)
        Me.GroupHeader1 = CType(Me.Sections("GroupHeader1"), DataDynamics.ActiveReports.GroupHeader)
        Me.Detail = CType(Me.Sections("Detail"), DataDynamics.ActiveReports.Detail)
        Me.GroupFooter1 = CType(Me.Sections("GroupFooter1"), DataDynamics.ActiveReports.GroupFooter)
        Me.PageFooter = CType(Me.Sections("PageFooter"), DataDynamics.ActiveReports.PageFooter)
        Me.Label1 = CType(Me.GroupHeader1.Controls(0), DataDynamics.ActiveReports.Label)
        Me.TextBox1 = CType(Me.Detail.Controls(0), DataDynamics.ActiveReports.TextBox)
    End Sub
#End Region

End Class
