Imports Keyoti.RapidSpell
Imports System.Runtime.InteropServices
Imports Dispatch.classActiveIncidentData_V2
Imports Dispatch.Group_Generic_Call_Data
Imports Dispatch.frmMain
Imports Crownwood.Magic.Controls
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports CJisApi
Imports System.Drawing.Printing
Imports Microsoft.Reporting.WinForms
Imports Microsoft.Office.Interop
Imports Dispatch.CadHelper
Imports Dispatch.EsriHelper

Partial Public Class frmCall
	Inherits System.Windows.Forms.Form

	Private Sub labelReportingLocation_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
		labelReportingLocation.ReadOnly = True
		labelReportingLocation.BackColor = UserSettings.Call_Background_Color
		labelReportingLocation.ForeColor = UserSettings.Call_Font_Color
		Update_Label("labelReportingLocation", labelReportingLocation.Text)
	End Sub

	Private Sub labelLocation_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
		labelLocation.ReadOnly = False
		labelLocation.BackColor = Color.LawnGreen
		labelLocation.ForeColor = Color.Black
	End Sub

	Private Sub labelLocation_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
		If e.KeyCode.ToString = "Return" Then
			labelLocation.ReadOnly = True
			labelLocation.BackColor = UserSettings.Call_Background_Color
			labelLocation.ForeColor = UserSettings.Call_Font_Color
			Update_Label("labelLocation", labelLocation.Text)
		End If
	End Sub

	Private Sub labelLocation_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
		labelLocation.ReadOnly = True
		labelLocation.BackColor = UserSettings.Call_Background_Color
		labelLocation.ForeColor = UserSettings.Call_Font_Color
		Update_Label("labelLocation", labelLocation.Text)
	End Sub

	Private Sub Update_Label(ByVal label As String, ByVal val As String)
		Dim params As New ArrayList
		Dim strSQL As String = ""

		strSQL += "UPDATE DispatchLabelTitles SET CustomValue = '" & Replace(val, "'", "''") & "' WHERE Label = '" & Replace(label, "'", "''") & "'"

		params.Add(New Object() {"@strSQL", SqlDbType.Text, Integer.MaxValue, strSQL})
		Data_Fetcher.Execute("Dispatch_V2_Master_SQL_Engine_Select", params)

		For Each row As DataRow In Group_Generic_Call_DataSet.Tables("MasterLabelData").Rows
			If row("Label") = label Then
				row("CustomValue") = val
			End If
		Next
	End Sub
End Class
