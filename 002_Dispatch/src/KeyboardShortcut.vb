' Represents one keyboard shortcut of a dispatcher group. Fetch loads it from the current reader
' row and calls MarkOld, and changing ActionId calls MarkDirty. Save passes the shortcut to Update
' only when it was fetched as editable and IsDirty is set. Update writes it through a stored
' procedure and calls MarkOld once the write has succeeded. The Action type is resolved from the
' action name at fetch time. SetActionType replaces it without touching ActionId or the dirty
' state, so only ActionId reaches the database.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Public Class KeyboardShortcut
    Inherits BusinessBase

    Private _shortcutId As Integer
    Private _shortcut As String
    Private _action As ShortcutAction
    Private _actionId As Integer
    Private _isEditable As Boolean

    Public Sub New()

    End Sub

    Public ReadOnly Property ShortcutId() As Integer
        Get
            Return _shortcutId
        End Get
    End Property


    Public ReadOnly Property IsEditable() As Boolean
        Get
            Return _isEditable
        End Get
    End Property

    Public ReadOnly Property Shortcut() As String
        Get
            Return _shortcut
        End Get
    End Property

    Public Property ActionId() As Integer
        Get
            Return _actionId
        End Get
        Set(ByVal Value As Integer)
            ' MarkDirty runs only when the value really changes, so assigning the current id again
            ' leaves the dirty state as it was.
            If _actionId <> Value Then
                MarkDirty()
            End If
            _actionId = Value
        End Set
    End Property

    Public ReadOnly Property Action() As ShortcutAction
        Get
            Return _action
        End Get
    End Property

    ''' <summary>
    ''' Changes only the cached enum value. ActionId and the dirty state stay as they are, so a
    ''' later Save does not send this change.
    ''' </summary>
    Public Sub SetActionType(ByVal actionType As ShortcutAction)
        _action = actionType
    End Sub

    ''' <summary>
    ''' Reads the reader's current row by column name, so the caller must already have called Read.
    ''' An action name that ActionTypeFromName does not know loads as ShortcutAction.None.
    ''' </summary>
    Friend Sub Fetch(ByVal dataHelper As Data_Helper)
        _shortcutId = dataHelper.GetInt32("pk_DispatchShortcut")
        _isEditable = dataHelper.GetBoolean("IsEditable")
        _actionId = dataHelper.GetInt32("fk_DispatchShortcutAction")
        _action = KeyboardShortcutAction.ActionTypeFromName(dataHelper.GetString("DispatchShortcutAction"))
        _shortcut = dataHelper.GetString("DispatchShortcut")
        MarkOld()
    End Sub

    Private Sub Update(ByVal userId As Integer, ByVal groupId As Integer)
        Dim command As SqlCommand
        Dim connection As SqlConnection = Database_Utilities.GetSQLConnection()

        Try
            command = New SqlCommand
            With command
                .Connection = connection
                .CommandType = CommandType.StoredProcedure
                .CommandText = "dbo.Dispatch_DispatcherGroupShortcutUpdate"

                .Parameters.Add("@fk_User", SqlDbType.Int, 4)
                .Parameters.Add("@fk_DispatcherGroup", SqlDbType.Int, 4)
                .Parameters.Add("@fk_DispatchShortcut", SqlDbType.Int, 4)
                .Parameters.Add("@fk_DispatchShortcutAction", SqlDbType.Int, 4)

                .Parameters(0).Value = userId
                .Parameters(1).Value = groupId
                .Parameters(2).Value = _shortcutId
                ' An ActionId of 0 is sent as DBNull, so a shortcut with no action id is stored
                ' with a null action rather than the number 0.
                .Parameters(3).Value = IIf(_actionId = 0, DBNull.Value, _actionId)

                ' The connection is opened just before the call. If ExecuteNonQuery throws, the
                ' Finally block closes it.
                connection.Open()
                .ExecuteNonQuery()
                connection.Close()
            End With

            ' This is reached only after ExecuteNonQuery returns, so a failed update leaves the
            ' shortcut dirty and a later Save tries again.
            MarkOld()
        Catch ex As Exception
            Throw
        Finally
            If connection.State = ConnectionState.Open Then connection.Close()
        End Try
    End Sub

    Friend Sub Save(ByVal userId As Integer, ByVal groupId As Integer)
        ' A shortcut fetched with IsEditable false is never written, even if its ActionId was
        ' changed.
        If Not _isEditable Then Exit Sub

        If IsDirty Then
            Update(userId, groupId)
        End If
    End Sub
End Class
