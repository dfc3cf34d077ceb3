''' <summary>
''' Carries three read/write values: an abbreviation, an incident name and an incident ID. Each
''' property only passes its backing field through, with no checks. Until set, the strings return
''' Nothing and the ID returns 0, so callers cannot tell an unset ID from a real 0.
''' </summary>
Public Class clsIncidentNode

    Private _Selected_Abbreviation As String
    Public Property Selected_Abbreviation() As String
        Get
            Return _Selected_Abbreviation
        End Get
        Set(ByVal value As String)
            _Selected_Abbreviation = value
        End Set
    End Property
    Private _Selected_Incident As String
    Public Property Selected_Incident() As String
        Get
            Return _Selected_Incident
        End Get
        Set(ByVal value As String)
            _Selected_Incident = value
        End Set
    End Property

    Private _Selected_Incident_ID As Integer
    Public Property Selected_Incident_ID() As Integer
        Get
            Return _Selected_Incident_ID
        End Get
        Set(ByVal value As Integer)
            _Selected_Incident_ID = value
        End Set
    End Property

End Class
