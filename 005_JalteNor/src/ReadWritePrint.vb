''' <summary>
''' What a role may do in one module of one group. Group.vb stores one per module in
''' RolePermissions, so the fields are serialized by name.
''' </summary>
<Serializable()> _
Public Class ReadWritePrint
    Public CanRead As Boolean
    Public CanWrite As Boolean
    Public CanPrint As Boolean
End Class
