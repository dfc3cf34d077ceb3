''' <summary>
''' Lets the user pick a date and a time, with Master_Time as the value going in and out. Setting
''' Master_Time before the form loads presets both pickers. After Done, it holds the date from
''' dtpDate joined to the time from dtpTime.
''' </summary>
Public Class frmCalendar

    Private _Master_Time As DateTime

    Public Property Master_Time() As DateTime
        Get
            Return _Master_Time
        End Get
        Set(ByVal value As DateTime)
            _Master_Time = value
        End Set
    End Property

    Private Sub btnDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDone.Click
        Dim sDate As String
        Dim sTime As String
        ' Only the date part of dtpDate is kept here, and only the time part of dtpTime below.
        sDate = Me.dtpDate.Value.ToShortDateString
        sDate = sDate & " "
        sTime = Me.dtpTime.Value.ToLongTimeString
        sDate = sDate & sTime
        ' Joining the date and long time strings and parsing them back uses the current culture
        ' and keeps seconds: 14:37:52 stays 14:37:52.
        Me._Master_Time = DateTime.Parse(sDate)

    End Sub


    Private Sub frmCalendar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' An unset DateTime field holds MinValue, so when Master_Time was never set the pickers
        ' keep their own defaults.
        If _Master_Time <> DateTime.MinValue Then
            Me.dtpDate.Value = _Master_Time
            Me.dtpTime.Value = _Master_Time
        End If

    End Sub
End Class
