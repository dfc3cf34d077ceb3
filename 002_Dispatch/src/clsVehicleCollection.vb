''' <summary>
''' Loads a report's vehicle list from the stored procedure "Dispatch_V2_ReportVehicleList" via
''' Data_Fetcher.Get_Data; each Load_Vehicles call reloads the held table before returning it.
''' </summary>
Public Class clsVehicleCollection

    Private Vehicle_Collection As System.Data.DataTable

    Public Sub New()
        Me.Vehicle_Collection = New System.Data.DataTable
    End Sub
    Public Function Load_Vehicles(ByVal Report As System.Guid) As System.Data.DataTable
        Me.Load_Vehicle_Collection(Report)
        Return Vehicle_Collection
    End Function

    Private Sub Load_Vehicle_Collection(ByVal Report As System.Guid)
        Dim List As New System.Collections.ArrayList
        Dim Parameter_Report(3) as Object
        ' The array holds, in order: parameter name, SQL type, the number 4, then the report Guid.
        Parameter_Report(0) = "@fk_Report" : Parameter_Report(1) = SqlDbType.UniqueIdentifier : Parameter_Report(2) = 4 : Parameter_Report(3) = Report
        List.Add(Parameter_Report)
        ' Replaces the empty table from the constructor.
        Me.Vehicle_Collection = Data_Fetcher.Get_Data("Dispatch_V2_ReportVehicleList",List)
    End Sub
End Class
