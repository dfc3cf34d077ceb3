''' <summary>
''' Sub-report that lists emergency notification types. On start it takes its rows from the
''' EmergencyNotificatiopnTypes table of its parent report's dataset, and its column captions from
''' the top-level report's title dataset. The layout comes from an embedded .rpx resource, and
''' InitializeReport binds each section and control to a field. For each fetched record, FetchData
''' first reapplies the captions from the first title row, hiding a detail text box whenever its
''' caption is empty. It then fills the group header text box with the notification type, or "Not
''' Set".
''' </summary>
Public Class EmergencyNotificationType_Activity
	Inherits DataDynamics.ActiveReports.ActiveReport

#Region "ARD Generated Code"
	''' <summary>
	''' InitializeReport runs here, so every section and control field is bound before ReportStart
	''' or FetchData can touch them.
	''' </summary>
	Public Sub New()
		MyBase.New()
		InitializeReport()
	End Sub

	''' <summary>
	''' Filled from Me.Sections by section name in InitializeReport, so these names must match the
	''' section names in the .rpx layout.
	''' </summary>
	Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader = Nothing
	Private WithEvents GroupHeader1 As DataDynamics.ActiveReports.GroupHeader = Nothing
	Private WithEvents Detail As DataDynamics.ActiveReports.Detail = Nothing
	Private WithEvents GroupFooter1 As DataDynamics.ActiveReports.GroupFooter = Nothing
	Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter = Nothing
	''' <summary>
	''' Controls are taken by index within each section, so the control order in the .rpx layout
	''' must match these indices. Reordering controls in the designer shifts which field each one
	''' lands in. A Label landing where a TextBox is expected makes the CType cast throw.
	''' </summary>
	Public Sub InitializeReport()
		Me.LoadLayout(Me.GetType, "JalveZo.EmergencyNotificationType_Activity.rpx")
		Me.PageHeader = CType(Me.Sections("PageHeader"),DataDynamics.ActiveReports.PageHeader)
		Me.GroupHeader1 = CType(Me.Sections("GroupHeader1"),DataDynamics.ActiveReports.GroupHeader)
		Me.Detail = CType(Me.Sections("Detail"),DataDynamics.ActiveReports.Detail)
		Me.GroupFooter1 = CType(Me.Sections("GroupFooter1"),DataDynamics.ActiveReports.GroupFooter)
		Me.PageFooter = CType(Me.Sections("PageFooter"),DataDynamics.ActiveReports.PageFooter)
		Me.Label = CType(Me.GroupHeader1.Controls(0),DataDynamics.ActiveReports.Label)
		Me.TextBox9 = CType(Me.GroupHeader1.Controls(1),DataDynamics.ActiveReports.TextBox)
		Me.Label1 = CType(Me.Detail.Controls(0),DataDynamics.ActiveReports.Label)
		Me.Label2 = CType(Me.Detail.Controls(1),DataDynamics.ActiveReports.Label)
		Me.Label3 = CType(Me.Detail.Controls(2),DataDynamics.ActiveReports.Label)
		Me.Label4 = CType(Me.Detail.Controls(3),DataDynamics.ActiveReports.Label)
		Me.Label5 = CType(Me.Detail.Controls(4),DataDynamics.ActiveReports.Label)
		Me.Label6 = CType(Me.Detail.Controls(5),DataDynamics.ActiveReports.Label)
		Me.Label7 = CType(Me.Detail.Controls(6),DataDynamics.ActiveReports.Label)
		Me.Label8 = CType(Me.Detail.Controls(7),DataDynamics.ActiveReports.Label)
		Me.Label11 = CType(Me.Detail.Controls(8),DataDynamics.ActiveReports.Label)
		Me.TextBox = CType(Me.Detail.Controls(9),DataDynamics.ActiveReports.TextBox)
		Me.TextBox1 = CType(Me.Detail.Controls(10),DataDynamics.ActiveReports.TextBox)
		Me.TextBox2 = CType(Me.Detail.Controls(11),DataDynamics.ActiveReports.TextBox)
		Me.TextBox3 = CType(Me.Detail.Controls(12),DataDynamics.ActiveReports.TextBox)
		Me.TextBox4 = CType(Me.Detail.Controls(13),DataDynamics.ActiveReports.TextBox)
		Me.TextBox6 = CType(Me.Detail.Controls(14),DataDynamics.ActiveReports.TextBox)
		Me.TextBox5 = CType(Me.Detail.Controls(15),DataDynamics.ActiveReports.TextBox)
		Me.TextBox7 = CType(Me.Detail.Controls(16),DataDynamics.ActiveReports.TextBox)
		Me.TextBox8 = CType(Me.Detail.Controls(17),DataDynamics.ActiveReports.TextBox)
		Me.Line = CType(Me.Detail.Controls(18),DataDynamics.ActiveReports.Line)
	End Sub
#End Region

	''' <summary>
	''' Set in ReportStart and read by SetCustomTitles on every record, so ReportStart must run
	''' before any FetchData.
	''' </summary>
	Dim titleDataTable As System.Data.DataTable

	Private Sub ERTypeReport_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) _
			Handles MyBase.ReportStart
		' Assumes this report is embedded as a subreport of EmergencyResponse_Activity, which
		' itself sits under UberReport; any other nesting makes these casts or the second
		' ParentReport lookup fail.
		Dim parentRpt As EmergencyResponse_Activity = Me.ParentReport
		Dim superRpt As UberReport = Me.ParentReport.ParentReport
		' The third table (index 2) of the title dataset supplies the caption row.
		titleDataTable = superRpt.ReportsTitleDataSet.Tables(2)
		Dim ds As System.Data.DataSet = parentRpt.UberDataset
		' The name must match the dataset's table name exactly, spelling included; the table
		' collection returns Nothing for an unknown name.
		Dim dt As System.Data.DataTable = ds.Tables("EmergencyNotificatiopnTypes")
		Dim dv As New System.Data.DataView(dt)


		' Set data source to DataView built from DataSet(s)
		Me.DataSource = dv
	End Sub

	''' <summary>
	''' Runs once per record and reapplies the captions each time from the same first title row, so
	''' they come out identical on every record.
	''' </summary>
	Private Sub ERTypeReport_FetchData(ByVal sender As Object, ByVal eArgs As DataDynamics.ActiveReports.ActiveReport.FetchEventArgs) _
			Handles MyBase.FetchData
		' This event is called once for each record so you can
		' conditionally set eArgs.EOF = True to stop the report.

		SetCustomTitles()
		' A null, blank or whitespace-only value shows "Not Set", and so does any exception while
		' reading the field, such as a missing column. For example, "  " trims to "" and takes the
		' fallback.
		Try
			If Fields("EmergencyNotificationType").Value Is DBNull.Value Or Fields("EmergencyNotificationType").Value Is Nothing Then
				TextBox9.Text = "Not Set"
			Else
				If Fields("EmergencyNotificationType").Value.ToString.Trim = "" Then
					TextBox9.Text = "Not Set"
				Else
					' Only reached for a non-blank value, which is assigned untrimmed and
					' converted implicitly to text, so " Fire " keeps its spaces.
					TextBox9.Text = Fields("EmergencyNotificationType").Value
				End If
			End If
		Catch ex As System.Exception
			TextBox9.Text = "Not Set"
		End Try
	End Sub

	''' <summary>
	''' Copies each caption column of the first title row into its label and hides the paired detail
	''' text box when the caption text is empty. A DBNull caption converts to "" and so also hides
	''' its box. With no title rows nothing changes and the layout's own captions stay. The pairs
	''' are not in numeric order: Label1 goes with TextBox, Label4 with TextBox1, Label2 with
	''' TextBox3, Label3 with TextBox2, Label8 with TextBox5, Label7 with TextBox6 and Label6 with
	''' TextBox7.
	''' </summary>
	Private Sub SetCustomTitles()
		If titleDataTable.Rows.Count > 0 Then
			' One Try covers all nine columns, so a missing column stops the sequence there.
			' Captions handled before it stay set, while those after it keep whatever they held
			' before.
			Try

				If (Not titleDataTable.Rows(0).Item("DepartmentName") Is Nothing) Then

					' An empty DepartmentName gives Label1 an empty caption and hides TextBox; any
					' non-empty text makes TextBox visible again, so the visibility follows each
					' call.
					Me.Label1.Value = titleDataTable.Rows(0).Item("DepartmentName").ToString
					If titleDataTable.Rows(0).Item("DepartmentName").ToString = System.String.Empty Then
						Me.TextBox.Visible = False
					Else
						Me.TextBox.Visible = True
					End If
				End If

				If (Not titleDataTable.Rows(0).Item("LocationSentTo") Is Nothing) Then

					Me.Label4.Value = titleDataTable.Rows(0).Item("LocationSentTo").ToString
					If titleDataTable.Rows(0).Item("LocationSentTo").ToString = System.String.Empty Then
						Me.TextBox1.Visible = False
					Else
						Me.TextBox1.Visible = True
					End If
				End If

				If (Not titleDataTable.Rows(0).Item("ContactName") Is Nothing) Then
					Me.Label2.Value = titleDataTable.Rows(0).Item("ContactName").ToString
					If titleDataTable.Rows(0).Item("ContactName").ToString = System.String.Empty Then
						Me.TextBox3.Visible = False
					Else
						Me.TextBox3.Visible = True
					End If
				End If

				If (Not titleDataTable.Rows(0).Item("ContactReportRefNumber") Is Nothing) Then
					Me.Label3.Value = titleDataTable.Rows(0).Item("ContactReportRefNumber").ToString
					If titleDataTable.Rows(0).Item("ContactReportRefNumber").ToString = System.String.Empty Then
						Me.TextBox2.Visible = False
					Else
						Me.TextBox2.Visible = True
					End If
				End If

				If (Not titleDataTable.Rows(0).Item("NotifiedDate") Is Nothing) Then
					Me.Label5.Value = titleDataTable.Rows(0).Item("NotifiedDate").ToString
					If titleDataTable.Rows(0).Item("NotifiedDate").ToString = System.String.Empty Then
						Me.TextBox4.Visible = False
					Else
						Me.TextBox4.Visible = True
					End If
				End If

				If (Not titleDataTable.Rows(0).Item("RespondedDate") Is Nothing) Then
					Me.Label8.Value = titleDataTable.Rows(0).Item("RespondedDate").ToString
					If titleDataTable.Rows(0).Item("RespondedDate").ToString = System.String.Empty Then
						Me.TextBox5.Visible = False
					Else
						Me.TextBox5.Visible = True
					End If
				End If

				If (Not titleDataTable.Rows(0).Item("DepartedDate") Is Nothing) Then
					Me.Label7.Value = titleDataTable.Rows(0).Item("DepartedDate").ToString
					If titleDataTable.Rows(0).Item("DepartedDate").ToString = System.String.Empty Then
						Me.TextBox6.Visible = False
					Else
						Me.TextBox6.Visible = True
					End If
				End If

				If (Not titleDataTable.Rows(0).Item("ArrivedDate") Is Nothing) Then
					Me.Label6.Value = titleDataTable.Rows(0).Item("ArrivedDate").ToString
					If titleDataTable.Rows(0).Item("ArrivedDate").ToString = System.String.Empty Then
						Me.TextBox7.Visible = False
					Else
						Me.TextBox7.Visible = True
					End If
				End If

				If (Not titleDataTable.Rows(0).Item("Notes") Is Nothing) Then
					Me.Label11.Value = titleDataTable.Rows(0).Item("Notes").ToString
					If titleDataTable.Rows(0).Item("Notes").ToString = System.String.Empty Then
						Me.TextBox8.Visible = False
					Else
						Me.TextBox8.Visible = True
					End If
				End If
			Catch ex As System.Exception
				'do nothing we will just allow it not to set.
			End Try
		End If
	
	End Sub

	''' <summary>
	''' Assigned by position in InitializeReport. SetCustomTitles shows or hides the detail text
	''' boxes and sets the captions, and TextBox9 in the group header receives the notification
	''' type.
	''' </summary>
	Private Label As DataDynamics.ActiveReports.Label
	Private TextBox9 As DataDynamics.ActiveReports.TextBox
	Private Label1 As DataDynamics.ActiveReports.Label
	Private Label2 As DataDynamics.ActiveReports.Label
	Private Label3 As DataDynamics.ActiveReports.Label
	Private Label4 As DataDynamics.ActiveReports.Label
	Private Label5 As DataDynamics.ActiveReports.Label
	Private Label6 As DataDynamics.ActiveReports.Label
	Private Label7 As DataDynamics.ActiveReports.Label
	Private Label8 As DataDynamics.ActiveReports.Label
	Private Label11 As DataDynamics.ActiveReports.Label
	Private TextBox As DataDynamics.ActiveReports.TextBox
	Private TextBox1 As DataDynamics.ActiveReports.TextBox
	Private TextBox2 As DataDynamics.ActiveReports.TextBox
	Private TextBox3 As DataDynamics.ActiveReports.TextBox
	Private TextBox4 As DataDynamics.ActiveReports.TextBox
	Private TextBox6 As DataDynamics.ActiveReports.TextBox
	Private TextBox5 As DataDynamics.ActiveReports.TextBox
	Private TextBox7 As DataDynamics.ActiveReports.TextBox
	Private TextBox8 As DataDynamics.ActiveReports.TextBox
	Private Line As DataDynamics.ActiveReports.Line
End Class
