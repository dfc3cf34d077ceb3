''' <summary>
''' Collects three yes/no choices from check boxes: graph, detail and PDF. On load, the boxes are
''' always reset to graph and detail checked and PDF unchecked, whatever the properties currently
''' hold, so setting the properties before showing the form does not preselect anything. The form
''' and the check boxes then take their colours from Dispatch.UserSettings. The Graph, Detail and
''' PDF properties receive the check box states only when OK is clicked, which also sets
''' DialogResult to OK. Cancel leaves the properties unchanged, so a caller should read them only
''' after the dialog returns OK.
''' </summary>
Public Class frmReportProperties
    Private _Graph As Boolean
    Public Property Graph() As Boolean
        Get
            Return _Graph
        End Get
        Set(ByVal value As Boolean)
            _Graph = value
        End Set
    End Property

    Private _Detail As Boolean
    Public Property Detail() As Boolean
        Get
            Return _Detail
        End Get
        Set(ByVal value As Boolean)
            _Detail = value
        End Set
    End Property

    Private _PDF As Boolean
    Public Property PDF() As Boolean
        Get
            Return _PDF
        End Get
        Set(ByVal value As Boolean)
            _PDF = value
        End Set
    End Property

    Private Sub frmReportProperties_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cbGraph.Checked = True
        cbDetail.Checked = True
        cbPDF.Checked = False

        Refresh_Theme()
    End Sub

    Private Sub Refresh_Theme()
        Me.BackColor = Dispatch.UserSettings.Call_Background_Color

        Me.cbGraph.BackColor = Dispatch.UserSettings.Call_Background_Color()
        Me.cbGraph.ForeColor = Dispatch.UserSettings.Call_Font_Color()

        Me.cbDetail.BackColor = Dispatch.UserSettings.Call_Background_Color()
        Me.cbDetail.ForeColor = Dispatch.UserSettings.Call_Font_Color()

        Me.cbPDF.BackColor = Dispatch.UserSettings.Call_Background_Color()
        Me.cbPDF.ForeColor = Dispatch.UserSettings.Call_Font_Color()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        _Graph = cbGraph.Checked
        _Detail = cbDetail.Checked
        _PDF = cbPDF.Checked

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
End Class
