' Describes one selectable shortcut action, read from a reader row and mapped onto the
' ShortcutAction enumeration. ActionTypeFromName is the shared mapping from stored action names to
' enum values. It is used both here and by KeyboardShortcut.Fetch, so a stored name must equal one
' of its case labels to map to a real action.
Option Explicit On
Option Strict On

Public Class KeyboardShortcutAction
    Private _id As Integer
    Private _action As String
    Private _actionType As ShortcutAction
    Private _description As String

    Public ReadOnly Property Id() As Integer
        Get
            Return _id
        End Get
    End Property

    Public ReadOnly Property Action() As String
        Get
            Return _action
        End Get
    End Property

    Public ReadOnly Property ActionType() As ShortcutAction
        Get
            Return _actionType
        End Get
    End Property


    Public ReadOnly Property Description() As String
        Get
            Return _description
        End Get
    End Property

    ''' <summary>
    ''' Compares the whole string against each label. For example, "AddVehicle" returns
    ''' ShortcutAction.AddVehicle, while a name with no matching label, such as "PrintCall", falls
    ''' through to None.
    ''' </summary>
    Friend Shared Function ActionTypeFromName(ByVal action As String) As ShortcutAction
        Select Case action
            Case "AddContact"
                Return ShortcutAction.AddContact
            Case "AddDispatchCall"
                Return ShortcutAction.AddDispatchCall
            Case "AddExternalAgency"
                Return ShortcutAction.AddExternalAgency
            Case "AddSecurityCall"
                Return ShortcutAction.AddSecurityCall
            Case "AddVehicle"
                Return ShortcutAction.AddVehicle
            Case "AddWorkOrder"
                Return ShortcutAction.AddWorkOrder
            Case "CloseCall"
                Return ShortcutAction.CloseCall
            Case "CompleteCall"
                Return ShortcutAction.CompleteCall
            Case "DispatchOfficer"
                Return ShortcutAction.DispatchOfficer
            Case "NextActiveCall"
                Return ShortcutAction.NextActiveCall
            Case "PreviousActiveCall"
                Return ShortcutAction.PreviousActiveCall
            Case "SaveCall"
                Return ShortcutAction.SaveCall
            Case "SearchCalls"
                Return ShortcutAction.SearchCalls
            Case "SearchVehicles"
                Return ShortcutAction.SearchVehicles
            Case "SearchContacts"
                Return ShortcutAction.SearchContacts
            Case "QueryOfficerInfo"
                Return ShortcutAction.QueryOfficerInfo
            ' Returning None instead of throwing lets rows whose names have no label still load.
            Case Else
                Return ShortcutAction.None
        End Select
    End Function

    ''' <summary>
    ''' Reads the reader's current row, which the caller has already advanced. The action type is
    ''' derived from the name just read, so ActionType and Action always come from the same row.
    ''' </summary>
    Friend Sub Fetch(ByVal dataHelper As Data_Helper)
        _id = dataHelper.GetInt32("pk_DispatchShortcutAction")
        _description = dataHelper.GetString("Description")
        _action = dataHelper.GetString("DispatchShortcutAction")
        _actionType = ActionTypeFromName(_action)
    End Sub

End Class
