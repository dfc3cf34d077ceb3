Imports System.Data.SqlClient

Public Class DayTypesLegend
    Inherits System.Web.UI.UserControl

    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A missing groupid request value falls back to 0, and a non-numeric one makes
        ' Integer.Parse throw; the result is stored in ViewState, where GetDayTypesColorCode reads
        ' it back.
        ViewState.Add("groupid", Integer.Parse(IIf(Request.Params("groupid") Is Nothing, 0, Request.Params("groupid"))))
        GetDayTypesColorCode(ViewState("groupid"))
    End Sub

    ''' <summary>
    ''' Builds one legend row from the day types returned for the group; the stored procedure
    ''' parameter is taken from ViewState("groupid"), so Page_Load must set that entry before
    ''' calling this.
    ''' </summary>
    Private Sub GetDayTypesColorCode(ByVal groupId As Integer)

        SqlConnection1 = New SqlConnection(Application("SQLConnectionString"))
        Dim oCmd As SqlClient.SqlCommand = New SqlClient.SqlCommand
        With oCmd
            .CommandText = "dbo.[Sch_GetDayWithColorCodes]"
            .CommandType = CommandType.StoredProcedure
            .Connection = SqlConnection1
            .Parameters.Add(New SqlParameter("@groupid", SqlDbType.Int, 4))
            .Parameters(0).Value = ViewState("groupid")
        End With
        Dim dt As New DataTable("Sch_CalendarColorCode")
        Dim da As SqlDataAdapter
        da = New SqlDataAdapter(oCmd)
        ' Fill opens and closes the connection itself when it starts out closed, so no explicit
        ' Open or Close is needed here.
        da.Fill(dt)
        ' When the procedure returns no rows, no row is added and tblLegend renders without
        ' content.
        If dt.Rows.Count > 0 Then
            Dim t_table As System.Web.UI.HtmlControls.HtmlTable = FindControl("tblLegend")
            Dim row_legend As New System.Web.UI.HtmlControls.HtmlTableRow()
            Dim cell_text As New System.Web.UI.HtmlControls.HtmlTableCell()
            cell_text.Attributes.Add("class", "text-10")
            cell_text.Height = "8px"
            cell_text.InnerText = "Legend:"
            row_legend.Cells.Add(cell_text)

            Dim t_cell As System.Web.UI.HtmlControls.HtmlTableCell
            Dim dr_day As DataRow
            ' Each day type adds a colour swatch and a label cell, so the row ends with 1 + 2n
            ' cells; three day types give 7 cells.
            For Each dr_day In dt.Rows
                t_cell = New System.Web.UI.HtmlControls.HtmlTableCell()
                ' The color_code value is written unchanged as the cell's bgcolor attribute.
                t_cell.BgColor = dr_day("color_code").ToString()

                t_cell.Width = "10px"
                t_cell.Height = "8px"
                t_cell.Attributes.Add("title", dr_day("day_type").ToString())
                t_cell.Attributes.Add("align", "right")
                row_legend.Cells.Add(t_cell)

                Dim cell_text2 As System.Web.UI.HtmlControls.HtmlTableCell = New System.Web.UI.HtmlControls.HtmlTableCell()
                cell_text2.InnerHtml = dr_day("day_type").ToString()
                cell_text2.Attributes.Add("title", dr_day("day_type").ToString())
                cell_text2.Attributes.Add("class", "textlittle")
                cell_text2.Attributes.Add("align", "left")
                cell_text2.Style.Add("font-size", "9px")
                row_legend.Cells.Add(cell_text2)

            Next
            ' The finished row is appended once, after every day type has been added.
            t_table.Rows.Add(row_legend)
        End If
    End Sub

End Class
