Imports System.Data.SqlClient

''' <summary>
''' The miscellaneous call log report's rows, in the order the window fills them.
''' </summary>
<System.ComponentModel.DesignerCategory("code")> _
Partial Public Class dsMiscCallLog
    Inherits DataSet

    Public Sub New()
        MyBase.New()
        Me.DataSetName = "dsMiscCallLog"
        Dim table As New DataTable("dtMiscCallLog")
        table.Columns.Add("Caller")
        table.Columns.Add("CallTime")
        table.Columns.Add("Location")
        table.Columns.Add("Event")
        table.Columns.Add("Note")
        Me.Tables.Add(table)
    End Sub

    Public ReadOnly Property dtMiscCallLog() As DataTable
        Get
            Return Me.Tables("dtMiscCallLog")
        End Get
    End Property

End Class
