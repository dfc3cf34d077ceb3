''' <summary>
''' Attribute usable on any target that records a FieldUsage, a database name and a nullable flag in
''' read-only fields; the one-argument constructor leaves dbName empty and Nullable False, and the
''' two-argument one leaves only dbName empty.
''' </summary>
<AttributeUsage(AttributeTargets.All)> _
Public Class DBField
    Inherits Attribute

    Public Sub New(ByVal fieldUsage As FieldUsage, ByVal dbName As String, ByVal Nullable As Boolean)
        Usage = fieldUsage
        Me.dbName = dbName
        Me.Nullable = Nullable
    End Sub
    Public Sub New(ByVal fieldUsage As FieldUsage)
        Usage = fieldUsage
        dbName = ""
        Nullable = False
    End Sub

    Public Sub New(ByVal fieldUsage As FieldUsage, ByVal Nullable As Boolean)
        Usage = fieldUsage
        dbName = ""
        Me.Nullable = Nullable
    End Sub

    Public ReadOnly Usage As FieldUsage
    Public ReadOnly dbName As String
    Public ReadOnly Nullable As Boolean
End Class
