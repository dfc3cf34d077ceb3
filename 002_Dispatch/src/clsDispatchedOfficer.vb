''' <summary>
''' One officer dispatched to a call, as Dispatch_V2_Dispatched_Officers_New returns it.
''' </summary>
Public Class clsDispatchedOfficer
    ''' <summary>
    ''' A plain holder: no member loads or checks anything. Numbers stay 0, flags False and text
    ''' Nothing until whoever fills it from the procedure's columns sets them.
    ''' </summary>
    Public Property Dispatched_Officer_ID As Integer
    Public Property Dispatched_Officer_Master_ID As Integer
    Public Property Dispatched_Officer_Group_ID As Integer
    Public Property Dispatched_Officer_Disposition_ID As Integer
    Public Property Dispatched_Officer_Activity_ID As Integer
    Public Property Dispatched_Officer_Is_Associate As Boolean
    Public Property Dispatched_Officer_Is_Primary As Boolean
    Public Property Dispatched_Officer_Actively_Dispatched As Boolean
    Public Property Dispatched_Officer_First_Name As String
    Public Property Dispatched_Officer_Last_Name As String
    Public Property Dispatched_Officer_AKA As String
    Public Property Dispatched_Officer_Badge As String
    ''' <summary>
    ''' All four times are kept as text, so an unset stage needs no null date, and formatting and
    ''' parsing are up to whoever sets and reads them.
    ''' </summary>
    Public Property Dispatched_Officer_Dispatch_Time As String
    Public Property Dispatched_Officer_EnRoute_Time As String
    Public Property Dispatched_Officer_Arrival_Time As String
    Public Property Dispatched_Officer_Completed_Time As String
End Class
