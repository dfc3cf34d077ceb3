' Holds the keyboard shortcuts read from a reader the caller has already opened. It saves them all
' for one user and dispatcher group, and finds them by shortcut text or by position.
Option Explicit On
Option Strict On

Public Class KeyboardShortcutCollection
    Inherits CollectionBase

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Each shortcut decides for itself whether to write: only editable, dirty ones reach the
    ''' database.
    ''' </summary>
    Public Sub Save(ByVal userId As Integer, ByVal groupId As Integer)
        Dim shortcut As KeyboardShortcut
        For Each shortcut In List
            shortcut.Save(userId, groupId)
        Next
    End Sub

    ''' <summary>
    ''' Reads every remaining row of the caller's reader and appends one shortcut per row. Opening
    ''' and closing the connection stay with the caller.
    ''' </summary>
    Friend Sub Fetch(ByVal dataHelper As Data_Helper)

        Dim shortcut As KeyboardShortcut
        While dataHelper.DataReader.Read()
            shortcut = New KeyboardShortcut
            shortcut.Fetch(dataHelper)
            InnerList.Add(shortcut)
        End While
    End Sub

    ''' <summary>
    ''' Returns the first shortcut whose text equals the argument, or Nothing when none does.
    ''' </summary>
    Default ReadOnly Property item(ByVal shortcut As String) As KeyboardShortcut
        Get
            Dim i As Integer
            For i = 0 To Count - 1
                If Me(i).Shortcut = shortcut Then
                    Return Me(i)
                End If
            Next
            Return Nothing
        End Get
    End Property

    Default ReadOnly Property item(ByVal index As Integer) As KeyboardShortcut
        Get
            Return CType(InnerList(index), KeyboardShortcut)
        End Get
    End Property

End Class
