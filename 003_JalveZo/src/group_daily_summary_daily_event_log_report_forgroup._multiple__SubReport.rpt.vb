' Fills a subreport with a group's activity over a date range. At report start it calls the
' r_groupactivityget stored procedure and copies each returned row into an eight-column in-memory
' table. It then binds that table as the report's data. Each detail row then switches layout on
' its first column: shift-information rows show only the narrative and a label on a dark gray
' band, while other rows show activity type, address, location and note on white above a line.
' GROUPTOGET, STARTDATE, ENDDATE, FK_USER and SESSIONID are read once, at report start.
Imports System.Data.SqlClient
Imports System.Drawing
Imports DataDynamics.ActiveReports

Partial Class groupsummarydailyeventreport

    Private Sub groupsummarydailyeventreport_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReportStart
        Dim objRow As DataRow
        Dim drData As SqlDataReader = Nothing
        Dim dtData As New DataTable

        ' Rows are copied by position, so the procedure must return these eight fields in this
        ' order, with the shift flag first.
        dtData.Columns.Add(New DataColumn("IsShiftInfo", GetType(Boolean)))
        dtData.Columns.Add(New DataColumn("EventStart", GetType(String)))
        dtData.Columns.Add(New DataColumn("EventEnd", GetType(String)))
        dtData.Columns.Add(New DataColumn("Narrative", GetType(String)))
        dtData.Columns.Add(New DataColumn("Location", GetType(String)))
        dtData.Columns.Add(New DataColumn("Address", GetType(String)))
        dtData.Columns.Add(New DataColumn("ActivityType", GetType(String)))
        dtData.Columns.Add(New DataColumn("Note", GetType(String)))


        Dim connection As New SqlConnection(CONNECTIONSTRING)
        Dim command As New SqlCommand

        command.CommandType = CommandType.StoredProcedure
        command.CommandText = "r_groupactivityget"
        command.Connection = connection

        command.Parameters.Add(New SqlParameter("@fk_Group", SqlDbType.Int, 4))
        command.Parameters.Add(New SqlParameter("@StartDate", SqlDbType.DateTime, 8))
        command.Parameters.Add(New SqlParameter("@EndDate", SqlDbType.DateTime, 8))
        command.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        command.Parameters.Add(New SqlParameter("@SessionID", SqlDbType.VarChar, 36))

        ' Values are assigned by index, so they must follow the order in which the parameters were
        ' added above.
        With command.Parameters
            .Item(0).Value = Me.GROUPTOGET
            .Item(1).Value = Me.STARTDATE
            .Item(2).Value = Me.ENDDATE
            .Item(3).Value = Me.FK_USER
            .Item(4).Value = Me.SESSIONID
        End With

        Try
            connection.Open()
            ' CloseConnection makes closing the reader also close the connection; the Finally
            ' block still closes both if an exception stops the loop part way.
            drData = command.ExecuteReader(CommandBehavior.CloseConnection)
            While drData.Read()
                objRow = dtData.NewRow
                objRow(0) = drData(0)
                objRow(1) = drData(1)
                objRow(2) = drData(2)
                objRow(3) = drData(3)
                objRow(4) = drData(4)
                objRow(5) = drData(5)
                objRow(6) = drData(6)
                objRow(7) = drData(7)
                dtData.Rows.Add(objRow)
            End While
            drData.Close()
        Finally
            If Not drData Is Nothing Then
                If Not drData.IsClosed Then
                    drData.Close()
                End If
            End If
            If connection.State = ConnectionState.Open Then
                connection.Close()
            End If
        End Try

        ' AcceptChanges marks the added rows as unchanged, so the table is bound as committed data
        ' rather than pending inserts.
        dtData.AcceptChanges()

        Me.DataSource = dtData
        Me.DataMember = dtData.TableName

        PageSettings.Margins.Left = 0.25
        PageSettings.Margins.Right = 0.25
    End Sub

    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
        ' Fields(0) is the IsShiftInfo column; False means an ordinary activity row, and any other
        ' value takes the shift-information layout.
        If Fields.Item(0).Value = False Then
            tbActivityType.Visible = True
            tbAddress.Visible = True
            tbLocation.Visible = True
            tbNote.Visible = True
            tbShiftNarrative.Visible = False
            Detail.BackColor = Color.White
            Line1.Visible = True
            Label1.Visible = False
        Else
            tbActivityType.Visible = False
            tbAddress.Visible = False
            tbLocation.Visible = False
            tbNote.Visible = False
            tbShiftNarrative.Visible = True
            Label1.Visible = True
            Detail.BackColor = Color.DarkGray
            Line1.Visible = False
        End If
    End Sub
End Class
