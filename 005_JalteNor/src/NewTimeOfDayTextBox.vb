Imports Microsoft.VisualBasic
Imports PeterBlum.PetersDatePackage

Public Class NewTimeOfDayTextBox
    Inherits TimeOfDayTextBox

    Public Event Init(ByVal sender As Object, ByVal e As System.EventArgs)

    'returns the DateTextBox control that this TimeOfDay control is associatd with.
    Public Overrides Function GetDateTextBox() As DateTextBox
        Dim tb As DateTextBox = Nothing
        Dim isQuickDate As Boolean = False
        Dim tempArray() As String
        Dim qdc As ZENMERELQuickDateTimeRange
        Dim dp As ZENMERELDatePicker
        If xDateTextBoxControlID <> String.Empty Then
            'Test xDateTextBoxControlID to see if QuickDateTimeRange or not - should just be text after '_'
            tempArray = xDateTextBoxControlID.Split(New Char() {"_"c})
            ' An ID such as "Start_QuickDateTimeRange" splits into "Start" and
            ' "QuickDateTimeRange", and "Start" names the range control.
            If tempArray.Length > 1 AndAlso tempArray(1) = "QuickDateTimeRange" Then
                isQuickDate = True
            End If

            If isQuickDate Then
                qdc = CType(Me.Page.FindControl(tempArray(0)), ZENMERELQuickDateTimeRange)
                If qdc Is Nothing Then
                    ' Page.FindControl does not search inside naming containers, so the lookup
                    ' goes up this box's naming containers to the one that holds the range control
                    ' (the master's content placeholder, whatever the master names it).
                    Dim container As System.Web.UI.Control = Me.NamingContainer
                    Do While qdc Is Nothing AndAlso container IsNot Nothing
                        qdc = TryCast(container.FindControl(tempArray(0)), ZENMERELQuickDateTimeRange)
                        container = container.NamingContainer
                    Loop
                End If
                ' The full ID is looked up inside the range control.
                If qdc IsNot Nothing Then
                    tb = CType(qdc.FindControl(xDateTextBoxControlID), DateTextBox)
                End If
            Else
                dp = CType(Me.Page.FindControl(xDateTextBoxControlID), ZENMERELDatePicker)
                If dp Is Nothing Then
                    dp = CType(Me.Page.Controls(0).FindControl("ContentPlaceHolder1").FindControl(xDateTextBoxControlID), ZENMERELDatePicker)
                End If
                If dp IsNot Nothing Then
                    tb = CType(dp.FindControl(dp.DateTextBoxId), DateTextBox)
                End If
            End If

        End If

        Return tb
    End Function


End Class
