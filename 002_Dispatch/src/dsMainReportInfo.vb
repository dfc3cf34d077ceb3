Imports System.Data.SqlClient

''' <summary>
''' The summary report's rows, imported from the search results.
''' </summary>
<System.ComponentModel.DesignerCategory("code")> _
Partial Public Class dsMainReportInfo
    Inherits DataSet

    Public Sub New()
        MyBase.New()
        Me.DataSetName = "dsMainReportInfo"
        ' The table name is also the key that the dtMainReportInfo property looks up, so the two
        ' strings must change together. Columns added by name alone are String columns.
        Dim table As New DataTable("dtMainReportInfo")
        table.Columns.Add("Description")
        table.Columns.Add("Total")
        Me.Tables.Add(table)
    End Sub

    Public ReadOnly Property dtMainReportInfo() As DataTable
        Get
            Return Me.Tables("dtMainReportInfo")
        End Get
    End Property

End Class
