Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document

''' <summary>
''' Set every property before the report runs; ReportStart passes them to the stored procedure as
''' parameters.
''' </summary>
Public Class groupsummarydailyeventreport
    Inherits ActiveReport

    ''' <summary>
    ''' The six fields hold only what the properties assign, with no validation, so an unset date
    ''' stays Date.MinValue and an unset integer stays 0.
    ''' </summary>
    Private _startdate As Date
    Private _enddate As Date
    Private _grouptoget As Integer
    Private _fkuser As Integer
    ''' <summary>
    ''' _sessionid and _connectionstring stay Nothing until assigned, since String fields default to
    ''' Nothing.
    ''' </summary>
    Private _sessionid As String
    Private _connectionstring As String


    ''' <summary>
    ''' STARTDATE and ENDDATE are stored independently; nothing checks that the start precedes the
    ''' end, so a reversed range is kept as given.
    ''' </summary>
    Public Property STARTDATE() As Date
        Get
            Return _startdate
        End Get
        Set(ByVal Value As Date)
            _startdate = Value
        End Set
    End Property

    Public Property ENDDATE() As Date
        Get
            Return _enddate
        End Get
        Set(ByVal Value As Date)
            _enddate = Value
        End Set
    End Property

    Public Property GROUPTOGET() As Integer
        Get
            Return _grouptoget
        End Get
        Set(ByVal Value As Integer)
            _grouptoget = Value
        End Set
    End Property
    Public Property FK_USER() As Integer
        Get
            Return _fkuser
        End Get
        Set(ByVal Value As Integer)
            _fkuser = Value
        End Set
    End Property

    ''' <summary>
    ''' Setting CONNECTIONSTRING only stores the text; no connection is opened or tested here.
    ''' </summary>
    Public Property CONNECTIONSTRING() As String
        Get
            Return _connectionstring
        End Get
        Set(ByVal Value As String)
            _connectionstring = Value
        End Set
    End Property
   ''' <summary>
   ''' SESSIONID is returned exactly as assigned, with no trimming or format check.
   ''' </summary>
   Public Property SESSIONID() As String
        Get
            Return _sessionid
        End Get
       Set(ByVal Value As String)
            _sessionid = Value
        End Set
     End Property
End Class
