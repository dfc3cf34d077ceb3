' Stand-in for the Keyoti.RapidSpell enumerations the designer files set; only English,
' hashing suggestions and a squiggle underline are used.
Public Enum LanguageType
    English = 0
End Enum

Public Enum SuggestionsMethodType
    HashingSuggestions = 0
End Enum

Public Enum UnderlineStyle
    Squiggle = 0
End Enum
