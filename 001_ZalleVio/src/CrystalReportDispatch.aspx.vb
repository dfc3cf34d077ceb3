Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient
Imports System.Web

''' <summary>
''' Page that turns one stored dispatch query, looked up by the GUID passed as the "ID" request
''' value, into a PDF. The PDF is streamed back in the HTTP response.
''' </summary>
Public Class CrystalReportDispatch
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Call PrintCrystalReport()
    End Sub

    ''' <summary>
    ''' Flow: fetch the stored row, load the named .rpt file from the CrystalReports folder, fill
    ''' its parameters, log every table on, delete the row, then export. Because the row is deleted
    ''' before export, each GUID is single-use: a repeat request finds no row and leaves at the
    ''' file-name check.
    ''' </summary>
    Sub PrintCrystalReport()
        Dim ID_GUID As String
        Dim strSQL As String
        Dim myArray() As String
        Dim cryRpt As ReportDocument
        Dim crExportOptions As ExportOptions
        Dim cryFile As System.IO.FileInfo

        If Not Request.Params("ID") Is Nothing Then
            ID_GUID = Request.Params("ID")
            myArray = GetSQLQueryText(ID_GUID)
            ' GetSQLQueryText returns an array of Nothing entries when no row matches, so a null
            ' file name means the ID is unknown or already used. A malformed ID makes New Guid
            ' throw before this point.
            If myArray(1) Is Nothing Then Exit Sub
            cryRpt = New CrystalDecisions.CrystalReports.Engine.ReportDocument
            Try
            Dim reportPath As String = "CrystalReports/" & myArray(1)
            cryFile = New System.IO.FileInfo(System.Web.HttpContext.Current.Server.MapPath(reportPath))
            cryRpt.Load(System.Web.HttpContext.Current.Server.MapPath(reportPath))
            ' Array slots follow the SELECT column order, not the order of these calls. For
            ' example, slot 7 is Vehicles_Show and slot 3 is Confidential_Show. Each parameter
            ' name must match a parameter field defined in the report file.
            cryRpt.SetParameterValue("@strSQL", myArray(0))
            cryRpt.SetParameterValue("@Show_Agencies", myArray(2))
            cryRpt.SetParameterValue("@Show_Vehicles", myArray(7))
            cryRpt.SetParameterValue("@Show_Contacts", myArray(4))
            cryRpt.SetParameterValue("@Show_Officers", myArray(6))
            cryRpt.SetParameterValue("@Show_AdvancedNotes", myArray(8))
            cryRpt.SetParameterValue("@Show_Confidential", myArray(3))
            cryRpt.SetParameterValue("@Show_Graphs", myArray(5))

            ' This connection is never opened. It only parses the server and database names out of
            ' the application connection string. The user ID and password come from
            ' ZenmerelGlobals instead.
            Dim conn As New SqlConnection(System.Web.HttpContext.Current.Application("SQLConnectionString"))

            ' Logon has to run after Load, because it walks the loaded report's tables and
            ' subreports.
            Logon(cryRpt, conn.DataSource(), conn.Database(), ZenmerelGlobals.GetConnectionUserId(), ZenmerelGlobals.GetConnectionPassword())

            Call DeleteDispatchQueryFromTable(ID_GUID)

            crExportOptions = New ExportOptions
            crExportOptions.ExportFormatType = ExportFormatType.PortableDocFormat

            ' Passing False streams the PDF for inline display rather than as an attachment, so no
            ' file name is needed.
            cryRpt.ExportToHttpResponse(crExportOptions, System.Web.HttpContext.Current.Response, False, "")
            Finally
                ' Runs whether loading, logon or export throws, so the report engine's resources
                ' are always released.
                cryRpt.Close()
                cryRpt.Dispose()
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Returns a nine-slot array (indexes 0 to 8). CommandBehavior.CloseConnection closes the
    ''' connection when the reader closes. A DBNull in any column makes the String conversion throw.
    ''' </summary>
    Function GetSQLQueryText(ByVal ID_GUID As String) As String()
        Dim cmd As New SqlCommand
        Dim conn As New SqlConnection(System.Web.HttpContext.Current.Application("SQLConnectionString"))
        Dim dr As SqlDataReader
        Dim myArray(8) As String

        With cmd
            .Connection = conn
            .CommandType = CommandType.Text
            .CommandText = "Select SQLText,CrystalFileName,Agencies_Show, Confidential_show,Contacts_Show, Graphs_Show,Officers_Show,Vehicles_Show, AdvancedNotes_Show FROM DispatchMasterSQLEngineSelect WHERE ID = @ID"
            .Parameters.Add("@ID", SqlDbType.UniqueIdentifier, 16)
            .Parameters(0).Value = New Guid(ID_GUID)
        End With

        conn.Open()
        dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        If dr.HasRows = True Then
            ' Only the first row is read, so the ID is treated as unique.
            dr.Read()
            myArray(0) = CType(dr("SQLText"), String)
            myArray(1) = CType(dr("CrystalFileName"), String)
            myArray(2) = CType(dr("Agencies_Show"), String)
            myArray(3) = CType(dr("Confidential_Show"), String)
            myArray(4) = CType(dr("Contacts_Show"), String)
            myArray(5) = CType(dr("Graphs_Show"), String)
            myArray(6) = CType(dr("Officers_Show"), String)
            myArray(7) = CType(dr("Vehicles_Show"), String)
            myArray(8) = CType(dr("AdvancedNotes_Show"), String)
        End If
        dr.Close()
        conn.Close()
        cmd = Nothing
        Return myArray
    End Function

    Sub DeleteDispatchQueryFromTable(ByVal ID_GUID As String)
        Dim cmd As New SqlCommand
        Dim conn As New SqlConnection(System.Web.HttpContext.Current.Application("SQLConnectionString"))

        With cmd
            .Connection = conn
            .CommandType = CommandType.Text
            .CommandText = "Delete DispatchMasterSQLEngineSelect WHERE ID = @ID"
            .Parameters.Add("@ID", SqlDbType.UniqueIdentifier, 16)
            .Parameters(0).Value = New Guid(ID_GUID)
        End With

        conn.Open()
        cmd.ExecuteNonQuery()
        conn.Close()
        cmd = Nothing
    End Sub

    ''' <summary>
    ''' Applies the credentials to each table and tests each one. The method stops at the first
    ''' table that cannot connect and returns False; tables already processed keep the new logon. On
    ''' success, any schema or database prefix is cut at the last dot, e.g. "db.dbo.Calls" becomes
    ''' "Calls". A location that starts with a dot is kept whole.
    ''' </summary>
    Public Function ApplyLogon(ByVal cr As ReportDocument, ByVal ci As ConnectionInfo) As Boolean
        Dim rTable As CrystalDecisions.CrystalReports.Engine.Table
        Dim tbLogon As TableLogOnInfo
        For Each rTable In cr.Database.Tables
            tbLogon = rTable.LogOnInfo
            tbLogon.ConnectionInfo = ci
            rTable.ApplyLogOnInfo(tbLogon)

            If rTable.TestConnectivity Then
                If rTable.Location.IndexOf(".") > 0 Then
                    rTable.Location = rTable.Location.Substring(rTable.Location.LastIndexOf(".") + 1)
                Else
                    rTable.Location = rTable.Location
                End If
            Else
                Return False
            End If
        Next
        Return True
    End Function
    ''' <summary>
    ''' Subreports keep their own table logons, so each subreport found among the main report's
    ''' objects is opened and given the same ConnectionInfo. Any failure returns False at once.
    ''' </summary>
    Public Function Logon(ByVal cr As ReportDocument, ByVal server As String, ByVal db As String, ByVal id As String, ByVal pass As String) As Boolean
        Dim cInf As New ConnectionInfo
        cInf.ServerName = server
        cInf.DatabaseName = db
        cInf.UserID = id
        cInf.Password = pass
        If ApplyLogon(cr, cInf) = False Then Return False
        Dim repObj As ReportObject
        Dim sRepObj As SubreportObject
        For Each repObj In cr.ReportDefinition.ReportObjects
            If repObj.Kind = ReportObjectKind.SubreportObject Then
                sRepObj = CType(repObj, SubreportObject)
                If ApplyLogon(cr.OpenSubreport(sRepObj.SubreportName), cInf) = False Then Return False
            End If
        Next
        Return True
    End Function
End Class
