' Maps an integer type code to a DocumentManager built from the given XML configuration: 0 and 3
' both yield LocalFileAccess, 1 yields ServerFileAccess and 2 yields UncFileAccess.
Imports System
Imports System.Xml

Public Class FileAccessFactory

    Public Shared Function GetDocumentObject(ByVal Type As Integer, ByVal fileConfiguration As XmlElement) As DocumentManager
        Select Case Type
            Case 0
                Return New LocalFileAccess(fileConfiguration)
            Case 1
                Return New ServerFileAccess(fileConfiguration)
            Case 2
                Return New UncFileAccess(fileConfiguration)
            Case 3
                Return New LocalFileAccess(fileConfiguration)
            ' Any other code returns Nothing instead of an object.
            Case Else
                Return Nothing
        End Select
    End Function

End Class
