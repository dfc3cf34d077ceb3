' Stand-in for Telerik.WebControls.RadComboBoxItem: one entry of a RadComboBox.
Public Class RadComboBoxItem

    Private _text As String = ""
    Private _value As String = ""
    Private _selected As Boolean

    Public Sub New()
    End Sub

    Public Sub New(ByVal text As String)
        Me.New(text, text)
    End Sub

    Public Sub New(ByVal text As String, ByVal value As String)
        _text = If(text, "")
        _value = If(value, "")
    End Sub

    Public Property Text() As String
        Get
            Return _text
        End Get
        Set(ByVal value As String)
            _text = If(value, "")
        End Set
    End Property

    Public Property Value() As String
        Get
            Return _value
        End Get
        Set(ByVal value As String)
            _value = If(value, "")
        End Set
    End Property

    Public Property Selected() As Boolean
        Get
            Return _selected
        End Get
        Set(ByVal value As Boolean)
            _selected = value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Return _text
    End Function
End Class

' The items of a RadComboBox, in order.
Public Class RadComboBoxItemCollection
    Inherits System.Collections.ObjectModel.Collection(Of RadComboBoxItem)

    Public Function FindItemByValue(ByVal value As String) As RadComboBoxItem
        For Each item As RadComboBoxItem In Me
            If item.Value = value Then Return item
        Next
        Return Nothing
    End Function

    Public Function FindItemByText(ByVal text As String) As RadComboBoxItem
        For Each item As RadComboBoxItem In Me
            If item.Text = text Then Return item
        Next
        Return Nothing
    End Function
End Class
