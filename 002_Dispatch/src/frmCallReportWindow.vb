' Shows one dispatch call as a local report. On load it fills the call dataset for Active_Call_ID
' and pushes report parameters into the LocalReport before rendering: note display flags, the date
' format, one caption per customisable field and a company name. Sub-reports get their rows only
' from SubreportProcessingEvent, which runs stored procedures keyed by Active_Call_ID,
' ActiveGroup.ID and Active_Report_ID and adds each result as a named data source. show_conf_notes
' and date_format are read only inside Load, so callers must set them before the form is shown.
Imports System.Data.SqlClient
Imports Microsoft.Reporting.WinForms

Public Class frmCallReportWindow
    ''' <summary>
    ''' Backing field for show_conf_notes; it is read once, in Load, and sent to the report as the
    ''' hidden Show_Conf_Notes parameter, so changes after Load do not reach the rendered report.
    ''' </summary>
    Private _show_conf_notes As Boolean
    ''' <summary>
    ''' Declared without an As clause, so the property and its setter value are Object; assigning a
    ''' value that cannot convert to Boolean fails at run time with an InvalidCastException in the
    ''' setter.
    ''' </summary>
    Public Property show_conf_notes()
        Get
            Return _show_conf_notes
        End Get
        Set(ByVal value)
            _show_conf_notes = value
        End Set
    End Property

    ''' <summary>
    ''' Backing field for date_format, passed unchanged as the hidden Date_Format parameter; the
    ''' form itself does no date formatting with it.
    ''' </summary>
    Private _date_format As String
    Public Property date_format()
        Get
            Return _date_format
        End Get
        Set(ByVal value)
            _date_format = value
        End Set
    End Property

    ''' <summary>
    ''' The connection is assigned before Fill so the adapter queries through the connection from
    ''' GetSQLConnection. Each parameter is set with its own SetParameters call; the third
    ''' constructor argument is visibility, False for the settings values and True for every field
    ''' caption.
    ''' </summary>
    Private Sub frmCallReportWindow_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Dispatch_V2_CallReportTableAdapter.Connection = Database_Utilities.GetSQLConnection()
        Me.Dispatch_V2_CallReportTableAdapter.Fill(Me.dsCallInfo.Dispatch_V2_CallReport, Active_Call_ID)

        ' Declared here but only created after the caption loop, just before the company name is
        ' read.
        Dim objDecrypt As clsDecrypt

        Dim paramUseAdvancedNotes As ReportParameter = New ReportParameter("Use_Advanced_Notes", GroupSettings.Use_Advanced_Notes, False)
        ReportViewer1.LocalReport.SetParameters(New ReportParameter() {paramUseAdvancedNotes})

        Dim paramShowConfNotes As ReportParameter = New ReportParameter("Show_Conf_Notes", _show_conf_notes, False)
        ReportViewer1.LocalReport.SetParameters(New ReportParameter() {paramShowConfNotes})

        Dim paramDateFormat As ReportParameter = New ReportParameter("Date_Format", _date_format, False)
        ReportViewer1.LocalReport.SetParameters(New ReportParameter() {paramDateFormat})

        ' Walks every row of MasterLabelData and sets one report parameter per recognised Label
        ' value; rows whose Label matches no Case are skipped. For a given label, a later row's
        ' value overwrites an earlier one, since the parameter is set again under the same name.
        For Each Row As Data.DataRow In Group_Generic_Call_Data.Group_Generic_Call_DataSet.Tables.Item("MasterLabelData").Rows
            Select Case Row("Label")
                Case "labelPriority"
                    ' A caption uses CustomValue when present and falls back to DefaultValue only
                    ' when CustomValue is DBNull. For example, CustomValue DBNull with
                    ' DefaultValue "Priority" yields labelPriority = "Priority", while CustomValue
                    ' "Urgency" yields "Urgency". An empty-string CustomValue is not DBNull, so it
                    ' produces an empty caption.
                    If Row("CustomValue") Is DBNull.Value Then
                        Dim param1 As ReportParameter = New ReportParameter("labelPriority", Row("DefaultValue").ToString, True)
                        Me.ReportViewer1.LocalReport.SetParameters(New ReportParameter() {param1})
                    Else
                        Dim param1 As ReportParameter = New ReportParameter("labelPriority", Row("CustomValue").ToString, True)
                        Me.ReportViewer1.LocalReport.SetParameters(New ReportParameter() {param1})
                    End If
                Case "labelCallDate"
                    If Row("CustomValue") Is DBNull.Value Then
                        Dim param1 As ReportParameter = New ReportParameter("labelCallDate", Row("DefaultValue").ToString, True)
                        Me.ReportViewer1.LocalReport.SetParameters(New ReportParameter() {param1})
                    Else
                        Dim param1 As ReportParameter = New ReportParameter("labelCallDate", Row("CustomValue").ToString, True)
                        Me.ReportViewer1.LocalReport.SetParameters(New ReportParameter() {param1})
                    End If
                Case "labelCallTime"
                    If Row("CustomValue") Is DBNull.Value Then
                        Dim param1 As ReportParameter = New ReportParameter("labelCallTime", Row("DefaultValue").ToString, True)
                        Me.ReportViewer1.LocalReport.SetParameters(New ReportParameter() {param1})
                    Else
                        Dim param1 As ReportParameter = New ReportParameter("labelCallTime", Row("CustomValue").ToString, True)
                        Me.ReportViewer1.LocalReport.SetParameters(New ReportParameter() {param1})
                    End If
                Case "labelDispatchNumber"
                    If Row("CustomValue") Is DBNull.Value Then
                        Dim param1 As ReportParameter = New ReportParameter("labelDispatchNumber", Row("DefaultValue").ToString, True)
                        Me.ReportViewer1.LocalReport.SetParameters(New ReportParameter() {param1})
                    Else
                        Dim param1 As ReportParameter = New ReportParameter("labelDispatchNumber", Row("CustomValue").ToString, True)
                        Me.ReportViewer1.LocalReport.SetParameters(New ReportParameter() {param1})
                    End If
                Case "labelReportReference"
                    If Row("CustomValue") Is DBNull.Value Then
                        Dim param1 As ReportParameter = New ReportParameter("labelReportReference", Row("DefaultValue").ToString, True)
                        Me.ReportViewer1.LocalReport.SetParameters(New ReportParameter() {param1})
                    Else
                        Dim param1 As ReportParameter = New ReportParameter("labelReportReference", Row("CustomValue").ToString, True)
                        Me.ReportViewer1.LocalReport.SetParameters(New ReportParameter() {param1})
                    End If
                Case "labelCallSource"
                    If Row("CustomValue") Is DBNull.Value Then
                        Dim param1 As ReportParameter = New ReportParameter("labelCallSource", Row("DefaultValue").ToString, True)
                        Me.ReportViewer1.LocalReport.SetParameters(New ReportParameter() {param1})
                    Else
                        Dim param1 As ReportParameter = New ReportParameter("labelCallSource", Row("CustomValue").ToString, True)
                        Me.ReportViewer1.LocalReport.SetParameters(New ReportParameter() {param1})
                    End If

                Case "labelGroup"
                    If Row("CustomValue") Is DBNull.Value Then
                        Dim param1 As ReportParameter = New ReportParameter("labelGroup", Row("DefaultValue").ToString, True)
                        Me.ReportViewer1.LocalReport.SetParameters(New ReportParameter() {param1})
                    Else
                        Dim param1 As ReportParameter = New ReportParameter("labelGroup", Row("CustomValue").ToString, True)
                        Me.ReportViewer1.LocalReport.SetParameters(New ReportParameter() {param1})
                    End If

                Case "labelLocation"
                    If Row("CustomValue") Is DBNull.Value Then
                        Dim param1 As ReportParameter = New ReportParameter("labelLocation", Row("DefaultValue").ToString, True)
                        Me.ReportViewer1.LocalReport.SetParameters(New ReportParameter() {param1})
                    Else
                        Dim param1 As ReportParameter = New ReportParameter("labelLocation", Row("CustomValue").ToString, True)
                        Me.ReportViewer1.LocalReport.SetParameters(New ReportParameter() {param1})
                    End If
                Case "labelSpecificLocation"
                    If Row("CustomValue") Is DBNull.Value Then
                        Dim param1 As ReportParameter = New ReportParameter("labelSpecificLocation", Row("DefaultValue").ToString, True)
                        Me.ReportViewer1.LocalReport.SetParameters(New ReportParameter() {param1})
                    Else
                        Dim param1 As ReportParameter = New ReportParameter("labelSpecificLocation", Row("CustomValue").ToString, True)
                        Me.ReportViewer1.LocalReport.SetParameters(New ReportParameter() {param1})
                    End If
                Case "labelInitialCallType"
                    If Row("CustomValue") Is DBNull.Value Then
                        Dim param1 As ReportParameter = New ReportParameter("labelInitialCallType", Row("DefaultValue").ToString, True)
                        Me.ReportViewer1.LocalReport.SetParameters(New ReportParameter() {param1})
                    Else
                        Dim param1 As ReportParameter = New ReportParameter("labelInitialCallType", Row("CustomValue").ToString, True)
                        Me.ReportViewer1.LocalReport.SetParameters(New ReportParameter() {param1})
                    End If
                Case "labelFinalCallType"
                    If Row("CustomValue") Is DBNull.Value Then
                        Dim param1 As ReportParameter = New ReportParameter("labelFinalCallType", Row("DefaultValue").ToString, True)
                        Me.ReportViewer1.LocalReport.SetParameters(New ReportParameter() {param1})
                    Else
                        Dim param1 As ReportParameter = New ReportParameter("labelFinalCallType", Row("CustomValue").ToString, True)
                        Me.ReportViewer1.LocalReport.SetParameters(New ReportParameter() {param1})
                    End If
                Case "labelReportingFirstName"
                    If Row("CustomValue") Is DBNull.Value Then
                        Dim param1 As ReportParameter = New ReportParameter("labelReportingFirstName", Row("DefaultValue").ToString, True)
                        Me.ReportViewer1.LocalReport.SetParameters(New ReportParameter() {param1})
                    Else
                        Dim param1 As ReportParameter = New ReportParameter("labelReportingFirstName", Row("CustomValue").ToString, True)
                        Me.ReportViewer1.LocalReport.SetParameters(New ReportParameter() {param1})
                    End If
                Case "labelReportingMiddleName"
                    If Row("CustomValue") Is DBNull.Value Then
                        Dim param1 As ReportParameter = New ReportParameter("labelReportingMiddleName", Row("DefaultValue").ToString, True)
                        Me.ReportViewer1.LocalReport.SetParameters(New ReportParameter() {param1})
                    Else
                        Dim param1 As ReportParameter = New ReportParameter("labelReportingMiddleName", Row("CustomValue").ToString, True)
                        Me.ReportViewer1.LocalReport.SetParameters(New ReportParameter() {param1})
                    End If
                Case "labelReportingLastName"
                    If Row("CustomValue") Is DBNull.Value Then
                        Dim param1 As ReportParameter = New ReportParameter("labelReportingLastName", Row("DefaultValue").ToString, True)
                        Me.ReportViewer1.LocalReport.SetParameters(New ReportParameter() {param1})
                    Else
                        Dim param1 As ReportParameter = New ReportParameter("labelReportingLastName", Row("CustomValue").ToString, True)
                        Me.ReportViewer1.LocalReport.SetParameters(New ReportParameter() {param1})
                    End If
                Case "labelReportingPhone"
                    If Row("CustomValue") Is DBNull.Value Then
                        Dim param1 As ReportParameter = New ReportParameter("labelReportingPhone", Row("DefaultValue").ToString, True)
                        Me.ReportViewer1.LocalReport.SetParameters(New ReportParameter() {param1})
                    Else
                        Dim param1 As ReportParameter = New ReportParameter("labelReportingPhone", Row("CustomValue").ToString, True)
                        Me.ReportViewer1.LocalReport.SetParameters(New ReportParameter() {param1})
                    End If
                Case "labelReportingLocation"
                    If Row("CustomValue") Is DBNull.Value Then
                        Dim param1 As ReportParameter = New ReportParameter("labelReportingLocation", Row("DefaultValue").ToString, True)
                        Me.ReportViewer1.LocalReport.SetParameters(New ReportParameter() {param1})
                    Else
                        Dim param1 As ReportParameter = New ReportParameter("labelReportingLocation", Row("CustomValue").ToString, True)
                        Me.ReportViewer1.LocalReport.SetParameters(New ReportParameter() {param1})
                    End If
                Case "labelNotes"
                    If Row("CustomValue") Is DBNull.Value Then
                        Dim param1 As ReportParameter = New ReportParameter("labelNotes", Row("DefaultValue").ToString, True)
                        Me.ReportViewer1.LocalReport.SetParameters(New ReportParameter() {param1})
                    Else
                        Dim param1 As ReportParameter = New ReportParameter("labelNotes", Row("CustomValue").ToString, True)
                        Me.ReportViewer1.LocalReport.SetParameters(New ReportParameter() {param1})
                    End If
                ' This caption is set whatever show_conf_notes holds; only the separate
                ' Show_Conf_Notes parameter carries that flag to the report.
                Case "labelConfidentialNotes"
                    If Row("CustomValue") Is DBNull.Value Then
                        Dim param1 As ReportParameter = New ReportParameter("labelConfidentialNotes", Row("DefaultValue").ToString, True)
                        Me.ReportViewer1.LocalReport.SetParameters(New ReportParameter() {param1})
                    Else
                        Dim param1 As ReportParameter = New ReportParameter("labelConfidentialNotes", Row("CustomValue").ToString, True)
                        Me.ReportViewer1.LocalReport.SetParameters(New ReportParameter() {param1})
                    End If
                Case "labelDisposition"
                    If Row("CustomValue") Is DBNull.Value Then
                        Dim param1 As ReportParameter = New ReportParameter("labelDisposition", Row("DefaultValue").ToString, True)
                        Me.ReportViewer1.LocalReport.SetParameters(New ReportParameter() {param1})
                    Else
                        Dim param1 As ReportParameter = New ReportParameter("labelDisposition", Row("CustomValue").ToString, True)
                        Me.ReportViewer1.LocalReport.SetParameters(New ReportParameter() {param1})
                    End If
            End Select
        Next

        ' The company name comes from clsDecrypt.GetCompanyName and is sent as a hidden parameter,
        ' after all caption parameters are in place.
        objDecrypt = New clsDecrypt

        Dim CompanyName As ReportParameter = New ReportParameter("CompanyName", objDecrypt.GetCompanyName(), False)
        ReportViewer1.LocalReport.SetParameters(New ReportParameter() {CompanyName})

        ' Sub-reports receive data only from this handler, so it is attached before RefreshReport,
        ' which processes them.
        AddHandler Me.ReportViewer1.LocalReport.SubreportProcessing, AddressOf SubreportProcessingEvent
        ' Rendering happens here: the report processes its parameters and dataset and raises
        ' SubreportProcessing for its sub-reports, which is why every parameter and the handler
        ' must be set beforehand.
        Me.ReportViewer1.RefreshReport()

        ' Closed only after RefreshReport. The sub-report handler fetches its rows through
        ' Data_Fetcher rather than through this adapter.
        Me.Dispatch_V2_CallReportTableAdapter.Connection.Close()
    End Sub

    ''' <summary>
    ''' Runs each time the report processes a sub-report. Every run executes all five stored
    ''' procedures and adds all five data sources, whichever sub-report raised it, so a report with
    ''' several sub-report instances repeats the whole set of queries for each one. Data source
    ''' names must match the dataset names declared in the sub-report definitions for rows to bind.
    ''' </summary>
    Sub SubreportProcessingEvent(ByVal sender As Object, ByVal e As Microsoft.Reporting.WinForms.SubreportProcessingEventArgs)
        Try
            ' One list is reused for all five queries. Each entry is an Object array of name,
            ' SqlDbType, size and value, in the order Data_Fetcher.Get_Data receives them.
            Dim paramList As ArrayList = New ArrayList
            Dim param As Object()

            Dim DTDispatchedOfficers As DataTable
            Dim DTEntityList As DataTable
            Dim DTAgencyList As DataTable
            Dim DTVehicleList As DataTable
            Dim DTAdvancedNotes As DataTable

            Dim ReportDS As Microsoft.Reporting.WinForms.ReportDataSource

            DTAdvancedNotes = New DataTable
            ' The notes procedure receives the call id as VarChar of size 50, whereas the officers
            ' query further down sends the same Active_Call_ID as Int.
            param = New Object() {"@fk_DispatchCall", SqlDbType.VarChar, 50, Active_Call_ID}
            paramList.Add(param)
            ' The advanced notes are fetched whatever GroupSettings.Use_Advanced_Notes holds; that
            ' setting reaches the report only as the Use_Advanced_Notes parameter set in Load.
            DTAdvancedNotes = Data_Fetcher.Get_Data("Dispatch_V2_AdvancedNote_Get_All", paramList)

            ReportDS = New Microsoft.Reporting.WinForms.ReportDataSource("dsAdvancedNotes", DTAdvancedNotes)
            e.DataSources.Add(ReportDS)

            ' Clearing before each query keeps the previous query's parameters out. Without it,
            ' the officers procedure would also receive @fk_DispatchCall.
            paramList.Clear()
            DTDispatchedOfficers = New DataTable
            param = New Object() {"@pk_DispatchCall", SqlDbType.Int, 4, Active_Call_ID}
            paramList.Add(param)

            ' Dispatched officers are filtered by both the call and the active group, so the same
            ' call can list different officers under another group.
            param = New Object() {"@pk_Group", SqlDbType.Int, 4, ActiveGroup.ID}
            paramList.Add(param)

            DTDispatchedOfficers = Data_Fetcher.Get_Data("Dispatch_V2_Dispatched_Officers", paramList)

            ReportDS = New Microsoft.Reporting.WinForms.ReportDataSource("dsSubReportOfficers", DTDispatchedOfficers)
            e.DataSources.Add(ReportDS)

            paramList.Clear()
            DTEntityList = New DataTable
            ' The contacts, agencies and vehicles lists are keyed by Active_Report_ID, sent as
            ' UniqueIdentifier, rather than by the call id used above.
            param = New Object() {"@fk_Report", SqlDbType.UniqueIdentifier, 4, Active_Report_ID}
            paramList.Add(param)
            DTEntityList = Data_Fetcher.Get_Data("Dispatch_V2_ReportEntityList", paramList)
            ReportDS = New Microsoft.Reporting.WinForms.ReportDataSource("dsSubReportContacts", DTEntityList)
            e.DataSources.Add(ReportDS)

            paramList.Clear()
            DTAgencyList = New DataTable
            ' Same parameter shape as the contacts query; only the procedure name and the data
            ' source name differ.
            param = New Object() {"@fk_Report", SqlDbType.UniqueIdentifier, 4, Active_Report_ID}
            paramList.Add(param)
            DTAgencyList = Data_Fetcher.Get_Data("Dispatch_V2_ReportAgencyList", paramList)
            ReportDS = New Microsoft.Reporting.WinForms.ReportDataSource("dsSubReportAgencies", DTAgencyList)
            e.DataSources.Add(ReportDS)

            paramList.Clear()
            DTVehicleList = New DataTable
            ' Last of the three report-keyed lists, again sharing the single @fk_Report parameter
            ' after the list is cleared.
            param = New Object() {"@fk_Report", SqlDbType.UniqueIdentifier, 4, Active_Report_ID}
            paramList.Add(param)
            DTVehicleList = Data_Fetcher.Get_Data("Dispatch_V2_ReportVehicleList", paramList)
            ReportDS = New Microsoft.Reporting.WinForms.ReportDataSource("dsSubReportVehicles", DTVehicleList)
            e.DataSources.Add(ReportDS)
        Catch ex As Exception
            ' A failure in any query ends the handler at that point. Data sources added before it
            ' stay in e.DataSources and later ones are never added: if the agency query throws,
            ' notes, officers and contacts are bound, but agencies and vehicles are not. The
            ' message box appears once per event run that fails.
            MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
