''' <summary>
''' Finds the tree item a location or incident-type tree is rooted at for a group or a report.
''' Each lookup returns 0 when nothing is configured, which the trees read as "whole tree".
''' </summary>
Public Class HierarchialParentItem

    Public Function GetLocationByGroup(ByVal groupId As Integer, ByVal page As Page) As Integer
        Return GetParentItem("GroupLocationParentGet", "@fk_Group", groupId, page)
    End Function

    Public Function GetLocationByReport(ByVal reportId As Guid, ByVal page As Page) As Integer
        Return GetParentItem("ReportLocationParentGet", "@pk_Report", reportId, page)
    End Function

    Public Function GetIncidentTypeByGroup(ByVal groupId As Integer, ByVal page As Page) As Integer
        Return GetParentItem("GroupIncidentTypeParentGet", "@fk_Group", groupId, page)
    End Function

    Private Function GetParentItem(ByVal procedure As String, ByVal parameter As String, ByVal value As Object, ByVal page As Page) As Integer
        Dim result As Object = ZENMERELGlobals.ExecuteScalar(procedure, parameter, value, CStr(page.Application("SQLConnectionString")))

        If result Is Nothing OrElse result Is DBNull.Value Then
            Return 0
        End If
        Return CInt(result)
    End Function

End Class
