''' <summary>
''' Outcome codes for an authentication attempt; Failure is the zero default.
''' </summary>
Public Enum AuthenticationResult
    Failure = 0
    Success = 1
    IncorrectInformation = 2
    LDAPServerNotConfigured = 3
End Enum
