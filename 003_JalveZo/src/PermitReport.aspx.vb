' Permit-detail subreport that takes its rows from table index 2 of the parent report's DataSet
' and its caption text from table index 2 of the parent's title DataSet. At report start it binds
' its data, attaches a header subreport bound to table index 15 of the same DataSet, passes itself
' and its detail height to the parent's data object, and then fills the caption labels. Each
' caption's paired text box is hidden when the caption text is empty. On every fetched record,
' three date fields are formatted into their text boxes. SetCustomTitles needs titleDataTable to
' be assigned first, which ReportStart does before calling it.
Partial Public Class PermitReport

    ''' <summary>
    ''' Caption rows, not permit data; assigned in ReportStart and read only by SetCustomTitles.
    ''' </summary>
    Dim titleDataTable As DataTable

    Private Sub PermitReport_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReportStart
        Dim parentRpt As UberReport = Me.ParentReport
        Dim ds As DataSet = parentRpt.ReportData.DataSource
        Me.DataSource = ds
        ' Detail rows come from the third table, so the DataSet must hold at least three tables or
        ' this indexing throws.
        Me.DataMember = ds.Tables(2).TableName
        ' Keeps each permit's detail section from being split across a page break.
        Me.Detail.KeepTogether = True
        titleDataTable = parentRpt.ReportsTitleDataSet.Tables(2)

        ' The header subreport shares this DataSet instance but reads table index 15, so the set
        ' needs at least sixteen tables.
        Dim hdrRpt As New HeaderInfoReport
        Me.SubReport2.Report = hdrRpt
        hdrRpt.DataSource = ds
        hdrRpt.DataMember = ds.Tables(15).TableName

        ' Called after binding and before captions are set, passing the detail height as it stands
        ' at design time.
        parentRpt.ReportData.SubReportStarted(Me, Me.Detail.Height)
        ' Must follow the assignment of titleDataTable above; the Rows.Count check in
        ' SetCustomTitles sits outside its Try, so a Nothing table would throw here.
        SetCustomTitles()
    End Sub

    Private Sub SetCustomTitles()
        ' With no title rows, every label keeps its design-time text and every text box keeps its
        ' design-time visibility.
        If (titleDataTable.Rows.Count > 0) Then
            Try
                ' A database null in a DataRow comes back as DBNull rather than Nothing, so it
                ' passes this check and its ToString gives an empty string, which hides the paired
                ' text box. A missing column throws instead, and the Catch below then skips every
                ' caption after it.
                If titleDataTable.Rows(0).Item("PermitNumber") IsNot Nothing Then
                    Me.Label.Value = titleDataTable.Rows(0).Item("PermitNumber").ToString
                    If titleDataTable.Rows(0).Item("PermitNumber").ToString = String.Empty Then
                        Me.TextBox.Visible = False
                    Else
                        Me.TextBox.Visible = True
                    End If
                End If
                If titleDataTable.Rows(0).Item("Location") IsNot Nothing Then
                    Me.Label8.Value = titleDataTable.Rows(0).Item("Location").ToString
                    If titleDataTable.Rows(0).Item("Location").ToString = String.Empty Then
                        Me.tbFullLocation.Visible = False
                    Else
                        Me.tbFullLocation.Visible = True
                    End If
                End If
                If titleDataTable.Rows(0).Item("SpecificLocationLabel") IsNot Nothing Then
                    Me.lblAddress.Value = titleDataTable.Rows(0).Item("SpecificLocationLabel").ToString
                    If titleDataTable.Rows(0).Item("SpecificLocationLabel").ToString = String.Empty Then
                        Me.tbAddress.Visible = False
                    Else
                        Me.tbAddress.Visible = True
                    End If
                End If
                If titleDataTable.Rows(0).Item("PermitType") IsNot Nothing Then
                    Me.lbpermitType.Value = titleDataTable.Rows(0).Item("PermitType").ToString
                    If titleDataTable.Rows(0).Item("PermitType").ToString = String.Empty Then
                        Me.tbpermitType.Visible = False
                    Else
                        Me.tbpermitType.Visible = True
                    End If
                End If
                If titleDataTable.Rows(0).Item("PermitPeriod") IsNot Nothing Then
                    Me.Label1.Value = titleDataTable.Rows(0).Item("PermitPeriod").ToString
                    If titleDataTable.Rows(0).Item("PermitPeriod").ToString = String.Empty Then
                        Me.tbPermitperiod.Visible = False
                    Else
                        Me.tbPermitperiod.Visible = True
                    End If
                End If
                If titleDataTable.Rows(0).Item("PurchaseDate") IsNot Nothing Then
                    Me.Label2.Value = titleDataTable.Rows(0).Item("PurchaseDate").ToString
                    If titleDataTable.Rows(0).Item("PurchaseDate").ToString = String.Empty Then
                        Me.tbPurchasedate.Visible = False
                    Else
                        Me.tbPurchasedate.Visible = True
                    End If
                End If
                If titleDataTable.Rows(0).Item("ExpirationDate") IsNot Nothing Then
                    Me.Label3.Value = titleDataTable.Rows(0).Item("ExpirationDate").ToString
                    If titleDataTable.Rows(0).Item("ExpirationDate").ToString = String.Empty Then
                        Me.tbExpirationDate.Visible = False
                    Else
                        Me.tbExpirationDate.Visible = True
                    End If
                End If
                If titleDataTable.Rows(0).Item("ValidFromDate") IsNot Nothing Then
                    Me.Label4.Value = titleDataTable.Rows(0).Item("ValidFromDate").ToString
                    If titleDataTable.Rows(0).Item("ValidFromDate").ToString = String.Empty Then
                        Me.tbValidFrom.Visible = False
                    Else
                        Me.tbValidFrom.Visible = True
                    End If
                End If
                If titleDataTable.Rows(0).Item("PermitPrice") IsNot Nothing Then
                    Me.Label5.Value = titleDataTable.Rows(0).Item("PermitPrice").ToString
                    If titleDataTable.Rows(0).Item("PermitPrice").ToString = String.Empty Then
                        Me.tbPermitPrice.Visible = False
                    Else
                        Me.tbPermitPrice.Visible = True
                    End If
                End If
                If titleDataTable.Rows(0).Item("PermitNotes") IsNot Nothing Then
                    Me.lblPermitNotes.Value = titleDataTable.Rows(0).Item("PermitNotes").ToString
                    If titleDataTable.Rows(0).Item("PermitNotes").ToString = String.Empty Then
                        Me.tbPermitNotes.Visible = False
                    Else
                        Me.tbPermitNotes.Visible = True
                    End If
                End If
            Catch ex As Exception

            End Try
        End If
    End Sub


    ''' <summary>
    ''' Runs for each record and overwrites the date text boxes with formatted values from the bound
    ''' row.
    ''' </summary>
    Private Sub PermitReport_FetchData(ByVal sender As Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) Handles Me.FetchData
        ' Purchase date uses the date-time formatter with False as its second argument, while the
        ' two dates below use FormatDate.
        tbPurchasedate.Text = ZENMERELTimeFormat.formatZENMERELDateTime(Me.Fields("PurchaseDate").Value, False)
        tbExpirationDate.Text = ZENMERELTimeFormat.FormatDate(Me.Fields("ExpirationDate").Value)
        ' Reads the bound field named ValidDate, which differs from the ValidFromDate caption
        ' column used in SetCustomTitles.
        Me.tbValidFrom.Text = ZENMERELTimeFormat.FormatDate(Me.Fields("ValidDate").Value)
    End Sub

    ''' <summary>
    ''' The group header's Format event is handled but changes nothing, so the header renders as
    ''' designed.
    ''' </summary>
    Private Sub GroupHeader1_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupHeader1.Format

    End Sub

End Class
