' Stand-in for Telerik.WebControls.RadDatePicker: a text box holding a date (no popup calendar).
' SelectedDate is Date.MinValue and DbSelectedDate Nothing while the box holds no date.
Public Class RadDatePicker
    Inherits TextBox

    Public Property SelectedDate() As Date
        Get
            Dim value As Date
            If Date.TryParse(Text, value) Then Return value
            Return Date.MinValue
        End Get
        Set(ByVal value As Date)
            Text = If(value = Date.MinValue, "", value.ToShortDateString())
        End Set
    End Property

    Public Property DbSelectedDate() As Object
        Get
            Dim value As Date = SelectedDate
            If value = Date.MinValue Then Return Nothing
            Return value
        End Get
        Set(ByVal value As Object)
            If value Is Nothing OrElse IsDBNull(value) OrElse Convert.ToString(value) = "" Then
                Text = ""
            Else
                SelectedDate = Convert.ToDateTime(value)
            End If
        End Set
    End Property

End Class
