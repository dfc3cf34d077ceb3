' Loads every shortcut action that a stored procedure returns and looks them up by their database
' id rather than by list position.
Option Explicit On
Option Strict On

Public Class KeyboardShortcutActionCollection
    Inherits CollectionBase

    ''' <summary>
    ''' Scans the list and returns the first action whose Id matches, or Nothing when no action has
    ''' that id.
    ''' </summary>
    Default Public ReadOnly Property item(ByVal actionId As Integer) As KeyboardShortcutAction
        Get
            Dim action As KeyboardShortcutAction
            For Each action In List
                If action.Id = actionId Then
                    Return action
                End If
            Next
            Return Nothing
        End Get
    End Property

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Appends one action per returned row without clearing the list first, so calling it twice
    ''' holds each action twice.
    ''' </summary>
    Public Sub Fetch()
        Dim dataHelper As Data_Helper

        Try
            dataHelper = New Data_Helper()
            dataHelper.OpenConnection()
            dataHelper.Fetch("dbo.Dispatch_DispatchShortcutActionList")

            Dim action As KeyboardShortcutAction
            While dataHelper.DataReader.Read()
                action = New KeyboardShortcutAction
                action.Fetch(dataHelper)
                InnerList.Add(action)
            End While

        Catch ex As Exception
            Throw
        Finally
            ' Runs whether reading succeeded or threw, so the helper's connection is closed in
            ' both cases.
            dataHelper.CloseConnection()
        End Try
    End Sub

End Class
