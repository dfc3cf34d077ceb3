''' <summary>
''' The incident-type picker of the group wizard (dtGroupIncident): the location tree control
''' shown over the incident-type table, as 003's ZENMERELTreeIncidentOffline is.
''' </summary>
Public Class ZENMERELTreeIncident
    Inherits ZENMERELTree

End Class
