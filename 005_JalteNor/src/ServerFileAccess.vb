Imports System.Xml

''' <summary>
''' Documents kept in a folder on the web server itself, named by the Path element of the group's
''' file configuration; it stores and reads them as LocalFileAccess does.
''' </summary>
Public Class ServerFileAccess
    Inherits LocalFileAccess

    Sub New(ByVal fileConfiguration As XmlElement)
        MyBase.New(fileConfiguration)
    End Sub

End Class
