''' <summary>
''' An outside contact source that ctlODBCContact can query.
''' </summary>
Public Interface IOdbcContactProvider
End Interface
