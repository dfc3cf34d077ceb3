' Builds a Clery statistics report page with two modes. The print button runs three stored
' procedures (main, arrest and hate-crime statistics) into the results panel, and the validate
' button runs three matching validation procedures into the validation panel. Both handlers fill
' one SqlCommand with the same six parameters, taken from the session, the four location
' drop-downs and the end-year box, then change only its CommandText between calls so every
' procedure in a run gets identical inputs. DataList rows pass through ItemDataBound handlers that
' copy reader columns into template elements by position, and header handlers label each location
' group with the three years ending at the end year. Print-mode hate-crime rows are instead
' assembled by hand into nested Table controls, grouped by the first column.
Imports System.Data.SqlClient
Imports System.Web.UI
Imports System.Web.UI.WebControls
Partial Class CleryStats
    Inherits BasePage

    ''' <summary>
    ''' Runs on every request. The location table names are set before any click handler reads the
    ''' drop-downs, and the window decoration is set only on the first visit.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Assigned on postbacks too, not only on first load, so each drop-down has its table name
        ' on every request that reads SelectedValue.
        dd_Adjacent.TableName = "location"
        dd_OffCampus.TableName = "location"
        dd_OnCampus.TableName = "location"
        dd_ResidenceHall.TableName = "location"


        ' Title and header image are assigned only on the first, non-postback request.
        If Not (IsPostBack) Then
            CType(Master, MasterPageModule).WindowTitle = "Clery Statistics"
            ' The image path is built from the page's ThemeName, so every theme in use needs
            ' Clery.jpg under its own DayTime form images folder.
            CType(Master, MasterPageModule).WindowImageUrl = "~/App_Themes/" & ThemeName & "/Skins/DayTime/Form/Images/Clery.jpg"
        End If
    End Sub

    ''' <summary>
    ''' Returns to the search form by showing the search panel and hiding the validation panel and
    ''' the results panel.
    ''' </summary>
    Private Sub btn_ReSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_ReSearch.Click
        SearchPanel.Visible = True
        ResultsPanel.Visible = False
        Panel_Validation.Visible = False
    End Sub

    ''' <summary>
    ''' Produces the printable report: main statistics, arrest statistics and hate-crime statistics,
    ''' in that order, over one open connection. SearchPanel is hidden only at the end, so a failure
    ''' part way leaves the search form visible alongside whatever was already bound.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        ResultsPanel.Visible = True
        btn_ReSearch.Visible = True
        Panel_Validation.Visible = False

        Dim dr As SqlDataReader
        Dim cmd As New SqlCommand
        ' The connection string comes from application state, so it must be loaded there before
        ' this page runs.
        Dim cn As New SqlConnection(Application("SQLConnectionString"))
        cmd.CommandText = "dbo.[r_Clery_year]"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = cn

        ' Parameters are later addressed by position (Item(0) to Item(5)), so adding or reordering
        ' one here means renumbering the assignments below, and every procedure called with this
        ' command must accept all six names.
        cmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@OnCampus_fk_Location", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@ResidenceHalls_fk_Location", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@OffCampus_fk_Location", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@AdjacentToCampus_fk_Location", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@endYear", SqlDbType.Int, 4))

        With cmd.Parameters
            ' The user parameter is filled from the session value stored under userguid.
            .Item(0).Value = Session("userguid")
            ' A selection of -1 leaves the parameter without a value, so that location gets no
            ' filter value; any other selection is passed through as the location key.
            If dd_OnCampus.SelectedValue <> -1 Then
                .Item(1).Value = dd_OnCampus.SelectedValue
            End If
            If dd_ResidenceHall.SelectedValue <> -1 Then
                .Item(2).Value = dd_ResidenceHall.SelectedValue
            End If
            If dd_OffCampus.SelectedValue <> -1 Then
                .Item(3).Value = dd_OffCampus.SelectedValue
            End If
            If dd_Adjacent.SelectedValue <> -1 Then
                .Item(4).Value = dd_Adjacent.SelectedValue
            End If
            ' The end-year text is handed to an Int parameter, so it must hold a whole number or
            ' the command fails when it executes.
            .Item(5).Value = tb_EndYear.Text
        End With
        Try

            ' One connection serves all three procedures; it is opened once here and closed by the
            ' last reader or by the Finally block.
            cn.Open()
            dr = cmd.ExecuteReader
            dl_MainClery.Visible = True
            ' An empty result hides the list instead of showing an empty grid; binding still runs
            ' so the list is reset either way.
            If Not dr.HasRows Then dl_MainClery.Visible = False

            dl_MainClery.DataSource = dr
            dl_MainClery.DataBind()
            ' A connection can hold only one open reader at a time here, so each reader is closed
            ' before the command runs again.
            dr.Close()
            ' Same command object and parameter values; only the procedure name changes, so the
            ' arrest figures cover the same user, locations and years.
            cmd.CommandText = "dbo.[r_CleryArrestStats_Year]"
            dr = cmd.ExecuteReader
            dl_ArrestStats.Visible = True
            If Not dr.HasRows Then dl_ArrestStats.Visible = False

            dl_ArrestStats.DataSource = dr
            dl_ArrestStats.DataBind()
            dr.Close()


            ' Outer layout table: each hate-crime category adds one row whose single cell holds
            ' that category's own bordered table.
            Dim Table As New Table
            Table.Attributes.Add("width", "100%")
            Dim TR As New TableRow
            Dim TC As New TableCell
            ' Holds the first-column value of the previous row, so rows must arrive ordered by
            ' category for each category to appear as one block.
            Dim lastCrime As String
            Dim Table4 As Table

            cmd.CommandText = "dbo.[r_CleryHateCrimeStats_year]"
            ' CloseConnection makes closing this last reader also close the shared connection.
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            While dr.Read()
                ' Each time the first column differs from the previous row's value, a new block is
                ' started: a title row in the outer table, then a fresh Table4 with a location
                ' heading row and a year row.
                If lastCrime <> dr(0) Then ' Add a new table for new category
                    ' RepeaterHeader2 becomes the year row beneath the location headings. It is
                    ' typed as Object, so its members are resolved late-bound at run time.
                    Dim RepeaterHeader2 As Object = New TableRow
                    RepeaterHeader2.attributes.add("align", "center")


                    Dim RepeaterHeader As Object = New TableCell
                    Table4 = New Table
                    Table4.Attributes.Add("Width", "100%")
                    Table4.Attributes.Add("CellPadding", "5")
                    Table4.Attributes.Add("cellspacing", "0")
                    Table4.Attributes.Add("Class", "normal")
                    Table4.Attributes.Add("border", "1")
                    Table4.Attributes.Add("borderColor", "gray")
                    lastCrime = dr(0)
                    ' The title row's single cell spans five columns and shows the category taken
                    ' from column 0.
                    TR = New TableRow
                    TC = New TableCell
                    TC.ColumnSpan = 5
                    TR.CssClass = "title Reverse"
                    TC.Text = "Hate Crime : " & dr(0)
                    TR.Controls.Add(TC)
                    Table.Controls.Add(TR)
                    ' The heading row starts with an Offense cell spanning two rows, so it also
                    ' covers the year row added just below.
                    TR = New TableRow
                    TR.CssClass = "title repeateritemheader"
                    TC = New TableCell
                    TC.Attributes.Add("width", "400")
                    TC.Attributes.Add("Align", "left")
                    TC.Attributes.Add("rowspan", "2")
                    TC.Text = "Offense"
                    TR.Controls.Add(TC)
                    ' The three years end at the entered year: an end year of N gives column
                    ' headings N-2, N-1 and N, and the text must convert to an integer or this
                    ' line throws.
                    Dim yr1 As Integer = tb_EndYear.Text - 2
                    Dim yr2 As Integer = tb_EndYear.Text - 1
                    Dim yr3 As Integer = tb_EndYear.Text
                    ' Each location heading spans three columns, and the three year cells added to
                    ' the year row for it share its style, so heading and years line up as one
                    ' group.
                    TC = New TableCell
                    TC.Attributes.Add("colspan", "3")
                    TC.Attributes.Add("align", "center")
                    TC.Attributes.Add("class", "repeatercontrol")
                    TC.Text = "On Campus Property"
                    RepeaterHeader = New TableCell
                    RepeaterHeader.Text = yr1
                    RepeaterHeader.Attributes.Add("class", "repeatercontrol tiny")
                    RepeaterHeader2.Controls.Add(RepeaterHeader)
                    RepeaterHeader = New TableCell
                    RepeaterHeader.Text = yr2
                    RepeaterHeader.Attributes.Add("class", "repeatercontrol tiny")
                    RepeaterHeader2.Controls.Add(RepeaterHeader)
                    RepeaterHeader = New TableCell
                    RepeaterHeader.Text = yr3
                    RepeaterHeader.Attributes.Add("class", "repeatercontrol tiny")
                    RepeaterHeader2.Controls.Add(RepeaterHeader)
                    TR.Controls.Add(TC)



                    ' Groups alternate between repeatercontrol and repeatercontrolAlternate: On
                    ' Campus and Off Campus use the first, Residence Halls and Adjacent To Campus
                    ' the second.
                    TC = New TableCell
                    TC.Attributes.Add("colspan", "3")
                    TC.Attributes.Add("align", "center")
                    TC.Attributes.Add("class", "repeatercontrolAlternate")
                    TC.Text = "Residence Halls"
                    RepeaterHeader = New TableCell
                    RepeaterHeader.Text = yr1
                    RepeaterHeader.Attributes.Add("class", "repeatercontrolAlternate tiny")
                    RepeaterHeader2.Controls.Add(RepeaterHeader)
                    RepeaterHeader = New TableCell
                    RepeaterHeader.Text = yr2
                    RepeaterHeader.Attributes.Add("class", "repeatercontrolAlternate tiny")
                    RepeaterHeader2.Controls.Add(RepeaterHeader)
                    RepeaterHeader = New TableCell
                    RepeaterHeader.Text = yr3
                    RepeaterHeader.Attributes.Add("class", "repeatercontrolAlternate tiny")
                    RepeaterHeader2.Controls.Add(RepeaterHeader)
                    TR.Controls.Add(TC)



                    TC = New TableCell
                    TC.Attributes.Add("colspan", "3")
                    TC.Attributes.Add("align", "center")
                    TC.Attributes.Add("class", "repeatercontrol")
                    TC.Text = "Off Campus Property"
                    RepeaterHeader = New TableCell
                    RepeaterHeader.Text = yr1
                    RepeaterHeader.Attributes.Add("class", "repeatercontrol tiny")
                    RepeaterHeader2.Controls.Add(RepeaterHeader)
                    RepeaterHeader = New TableCell
                    RepeaterHeader.Text = yr2
                    RepeaterHeader.Attributes.Add("class", "repeatercontrol tiny")
                    RepeaterHeader2.Controls.Add(RepeaterHeader)
                    RepeaterHeader = New TableCell
                    RepeaterHeader.Text = yr3
                    RepeaterHeader.Attributes.Add("class", "repeatercontrol tiny")
                    RepeaterHeader2.Controls.Add(RepeaterHeader)
                    TR.Controls.Add(TC)

                    TC = New TableCell
                    TC.Attributes.Add("colspan", "3")
                    TC.Attributes.Add("align", "center")
                    TC.Attributes.Add("class", "repeatercontrolAlternate")
                    TC.Text = "Adjacent To Campus"
                    RepeaterHeader = New TableCell
                    RepeaterHeader.Text = yr1
                    RepeaterHeader.Attributes.Add("class", "repeatercontrolAlternate tiny")
                    RepeaterHeader2.Controls.Add(RepeaterHeader)
                    RepeaterHeader = New TableCell
                    RepeaterHeader.Text = yr2
                    RepeaterHeader.Attributes.Add("class", "repeatercontrolAlternate tiny")
                    RepeaterHeader2.Controls.Add(RepeaterHeader)
                    RepeaterHeader = New TableCell
                    RepeaterHeader.Text = yr3
                    RepeaterHeader.Attributes.Add("class", "repeatercontrolAlternate tiny")
                    RepeaterHeader2.Controls.Add(RepeaterHeader)

                    TR.Controls.Add(TC)





                    ' The heading row must go in before the year row, because the Offense cell's
                    ' rowspan covers the row added after it.
                    Table4.Controls.Add(TR)
                    Table4.Controls.Add(RepeaterHeader2)


                    ' The finished Table4 is placed inside a single cell of a new outer row, below
                    ' the category title row.
                    TR = New TableRow
                    TC = New TableCell
                    TR.Controls.Add(TC)
                    Table.Controls.Add(TR)
                    TC.Controls.Add(Table4)

                End If
                ' Every reader row, including the first row of a new category, adds one data row
                ' to the current Table4.
                Dim repeaterdatabound As New TableRow
                ' Column 0 is skipped because the category already appears in the title row.
                ' Column 1 holds the offense text, and columns from 2 on are centred as figures.
                For x As Integer = 0 To dr.FieldCount - 1
                    If x > 0 Then
                        Dim repeaterbody As New TableCell
                        ' Each column value is converted to text, so the procedure is expected to
                        ' return no NULLs in these columns.
                        repeaterbody.Text = dr(x)
                        If x > 1 Then
                            repeaterbody.Attributes.Add("align", "center")
                            repeaterbody.Attributes.Add("Class", "tiny")
                        End If
                        ' And binds tighter than Or, so columns 2 to 4 and 8 to 10 get
                        ' repeatercontrol, matching the On Campus and Off Campus headings. Every
                        ' other column gets the alternate style: x=3 and x=9 give repeatercontrol,
                        ' while x=1, x=6 and x=12 give repeatercontrolAlternate.
                        If x > 1 And x < 5 Or x > 7 And x < 11 Then
                            repeaterbody.Attributes.Add("Class", "tiny repeatercontrol")
                        Else
                            repeaterbody.Attributes.Add("Class", "tiny repeatercontrolAlternate")
                        End If
                        repeaterdatabound.Controls.Add(repeaterbody)
                    End If
                Next
                Table4.Controls.Add(repeaterdatabound)

                ph_HateCrime.Controls.Add(Table)

            End While
            ' Closing this reader also closes the connection, through CloseConnection.
            dr.Close()

        Finally
            ' If an exception stops the method part way, the reader still open and the connection
            ' are released here. After a normal run both checks find them already closed.
            If Not dr Is Nothing AndAlso Not dr.IsClosed Then
                dr.Close()
            End If
            If cn.State = ConnectionState.Open Then cn.Close()
        End Try
        ' Reached only after the Try completes without an exception.
        SearchPanel.Visible = False
    End Sub

    ''' <summary>
    ''' Fills one main-statistics list item. Data rows copy reader columns 0 to 12 into the template
    ''' in order, and the header gets the year labels.
    ''' </summary>
    Private Sub dl_MainClery_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataListItemEventArgs) Handles dl_MainClery.ItemDataBound
        If e.Item.ItemType = ListItemType.Item Or e.Item.ItemType = ListItemType.AlternatingItem Then
            Dim dr As System.Data.Common.DbDataRecord
            ' When a DataList is bound straight to a data reader, each item's DataItem is a
            ' DbDataRecord, which is why this cast works.
            dr = CType(e.Item.DataItem, System.Data.Common.DbDataRecord)

            Dim L As HtmlControls.HtmlGenericControl

            ' The template's elements are read at the odd indexes 1, 3, 5 and so on, with other
            ' controls between them at the even indexes. Changing the template's markup order
            ' shifts these positions.
            L = CType(e.Item.Controls(1), HtmlControls.HtmlGenericControl)
            L.InnerText = dr(0)
            L = CType(e.Item.Controls(3), HtmlControls.HtmlGenericControl)
            L.InnerText = dr(1)
            L = CType(e.Item.Controls(5), HtmlControls.HtmlGenericControl)
            L.InnerText = dr(2)
            L = CType(e.Item.Controls(7), HtmlControls.HtmlGenericControl)
            L.InnerText = dr(3)
            L = CType(e.Item.Controls(9), HtmlControls.HtmlGenericControl)
            L.InnerText = dr(4)
            L = CType(e.Item.Controls(11), HtmlControls.HtmlGenericControl)
            L.InnerText = dr(5)
            L = CType(e.Item.Controls(13), HtmlControls.HtmlGenericControl)
            L.InnerText = dr(6)
            L = CType(e.Item.Controls(15), HtmlControls.HtmlGenericControl)
            L.InnerText = dr(7)
            L = CType(e.Item.Controls(17), HtmlControls.HtmlGenericControl)
            L.InnerText = dr(8)
            L = CType(e.Item.Controls(19), HtmlControls.HtmlGenericControl)
            L.InnerText = dr(9)
            L = CType(e.Item.Controls(21), HtmlControls.HtmlGenericControl)
            L.InnerText = dr(10)
            L = CType(e.Item.Controls(23), HtmlControls.HtmlGenericControl)
            L.InnerText = dr(11)
            L = CType(e.Item.Controls(25), HtmlControls.HtmlGenericControl)
            L.InnerText = dr(12)
        End If
        ' Computed for every item type, so the end-year box must hold a whole number whenever the
        ' list binds; N gives N-2, N-1 and N.
        Dim year1 As Integer = tb_EndYear.Text - 2
        Dim year2 As Integer = tb_EndYear.Text - 1
        Dim year3 As Integer = tb_EndYear.Text
        ' Twelve header cells form four location groups, each labelled year1, year2 and year3 in
        ' turn, matching the order of the figures in the data rows.
        If e.Item.ItemType = ListItemType.Header Then
            Dim L As HtmlControls.HtmlGenericControl
            L = CType(e.Item.Controls(1), HtmlControls.HtmlGenericControl)
            L.InnerText = year1
            L = CType(e.Item.Controls(3), HtmlControls.HtmlGenericControl)
            L.InnerText = year2
            L = CType(e.Item.Controls(5), HtmlControls.HtmlGenericControl)
            L.InnerText = year3
            L = CType(e.Item.Controls(7), HtmlControls.HtmlGenericControl)
            L.InnerText = year1
            L = CType(e.Item.Controls(9), HtmlControls.HtmlGenericControl)
            L.InnerText = year2
            L = CType(e.Item.Controls(11), HtmlControls.HtmlGenericControl)
            L.InnerText = year3
            L = CType(e.Item.Controls(13), HtmlControls.HtmlGenericControl)
            L.InnerText = year1
            L = CType(e.Item.Controls(15), HtmlControls.HtmlGenericControl)
            L.InnerText = year2
            L = CType(e.Item.Controls(17), HtmlControls.HtmlGenericControl)
            L.InnerText = year3
            L = CType(e.Item.Controls(19), HtmlControls.HtmlGenericControl)
            L.InnerText = year1
            L = CType(e.Item.Controls(21), HtmlControls.HtmlGenericControl)
            L.InnerText = year2
            L = CType(e.Item.Controls(23), HtmlControls.HtmlGenericControl)
            L.InnerText = year3
        End If
    End Sub


    ''' <summary>
    ''' Fills one arrest-statistics list item in the same positional layout as the main list:
    ''' columns 0 to 12 into odd indexes 1 to 25, and twelve year labels in the header.
    ''' </summary>
    Private Sub dl_ArrestStats_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataListItemEventArgs) Handles dl_ArrestStats.ItemDataBound
        If e.Item.ItemType = ListItemType.Item Or e.Item.ItemType = ListItemType.AlternatingItem Then
            Dim dr As System.Data.Common.DbDataRecord
            dr = CType(e.Item.DataItem, System.Data.Common.DbDataRecord)

            Dim L As HtmlControls.HtmlGenericControl
            L = CType(e.Item.Controls(1), HtmlControls.HtmlGenericControl)
            L.InnerText = dr(0)
            L = CType(e.Item.Controls(3), HtmlControls.HtmlGenericControl)
            L.InnerText = dr(1)
            L = CType(e.Item.Controls(5), HtmlControls.HtmlGenericControl)
            L.InnerText = dr(2)
            L = CType(e.Item.Controls(7), HtmlControls.HtmlGenericControl)
            L.InnerText = dr(3)
            L = CType(e.Item.Controls(9), HtmlControls.HtmlGenericControl)
            L.InnerText = dr(4)
            L = CType(e.Item.Controls(11), HtmlControls.HtmlGenericControl)
            L.InnerText = dr(5)
            L = CType(e.Item.Controls(13), HtmlControls.HtmlGenericControl)
            L.InnerText = dr(6)
            L = CType(e.Item.Controls(15), HtmlControls.HtmlGenericControl)
            L.InnerText = dr(7)
            L = CType(e.Item.Controls(17), HtmlControls.HtmlGenericControl)
            L.InnerText = dr(8)
            L = CType(e.Item.Controls(19), HtmlControls.HtmlGenericControl)
            L.InnerText = dr(9)
            L = CType(e.Item.Controls(21), HtmlControls.HtmlGenericControl)
            L.InnerText = dr(10)
            L = CType(e.Item.Controls(23), HtmlControls.HtmlGenericControl)
            L.InnerText = dr(11)
            L = CType(e.Item.Controls(25), HtmlControls.HtmlGenericControl)
            L.InnerText = dr(12)
        End If
        Dim year1 As Integer = tb_EndYear.Text - 2
        Dim year2 As Integer = tb_EndYear.Text - 1
        Dim year3 As Integer = tb_EndYear.Text
        If e.Item.ItemType = ListItemType.Header Then
            Dim L As HtmlControls.HtmlGenericControl
            L = CType(e.Item.Controls(1), HtmlControls.HtmlGenericControl)
            L.InnerText = year1
            L = CType(e.Item.Controls(3), HtmlControls.HtmlGenericControl)
            L.InnerText = year2
            L = CType(e.Item.Controls(5), HtmlControls.HtmlGenericControl)
            L.InnerText = year3
            L = CType(e.Item.Controls(7), HtmlControls.HtmlGenericControl)
            L.InnerText = year1
            L = CType(e.Item.Controls(9), HtmlControls.HtmlGenericControl)
            L.InnerText = year2
            L = CType(e.Item.Controls(11), HtmlControls.HtmlGenericControl)
            L.InnerText = year3
            L = CType(e.Item.Controls(13), HtmlControls.HtmlGenericControl)
            L.InnerText = year1
            L = CType(e.Item.Controls(15), HtmlControls.HtmlGenericControl)
            L.InnerText = year2
            L = CType(e.Item.Controls(17), HtmlControls.HtmlGenericControl)
            L.InnerText = year3
            L = CType(e.Item.Controls(19), HtmlControls.HtmlGenericControl)
            L.InnerText = year1
            L = CType(e.Item.Controls(21), HtmlControls.HtmlGenericControl)
            L.InnerText = year2
            L = CType(e.Item.Controls(23), HtmlControls.HtmlGenericControl)
            L.InnerText = year3
        End If
    End Sub


    ''' <summary>
    ''' Runs the three validation procedures with the same parameters as the printable report and
    ''' binds each result to its DataList in the validation panel.
    ''' </summary>
    Private Sub btnValidate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnValidate.Click

        SearchPanel.Visible = False
        Panel_Validation.Visible = True
        btn_ReSearch.Visible = True
        Dim dr As SqlDataReader
        Dim cmd As New SqlCommand
        Dim cn As New SqlConnection(Application("SQLConnectionString"))
        ' The parameter block below must stay in step with the one in btnPrint_Click, since each
        ' validation procedure takes the same six inputs.
        cmd.CommandText = "dbo.[r_CleryValidation_year]"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = cn

        cmd.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@OnCampus_fk_Location", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@ResidenceHalls_fk_Location", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@OffCampus_fk_Location", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@AdjacentToCampus_fk_Location", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@endYear", SqlDbType.Int, 4))

        With cmd.Parameters
            .Item(0).Value = Session("userguid")
            ' As in the report, -1 means no location value is passed for that slot.
            If dd_OnCampus.SelectedValue <> -1 Then
                .Item(1).Value = dd_OnCampus.SelectedValue
            End If
            If dd_ResidenceHall.SelectedValue <> -1 Then
                .Item(2).Value = dd_ResidenceHall.SelectedValue
            End If
            If dd_OffCampus.SelectedValue <> -1 Then
                .Item(3).Value = dd_OffCampus.SelectedValue
            End If
            If dd_Adjacent.SelectedValue <> -1 Then
                .Item(4).Value = dd_Adjacent.SelectedValue
            End If
            .Item(5).Value = tb_EndYear.Text
        End With
        Try

            cn.Open()
            dr = cmd.ExecuteReader
            dl_mainCleryValidate.Visible = True
            ' Each list is hidden when its procedure returns no rows, and bound regardless.
            If Not dr.HasRows Then
                dl_mainCleryValidate.Visible = False
            End If

            dl_mainCleryValidate.DataSource = dr
            dl_mainCleryValidate.DataBind()

            ' Closed before reuse, because the connection allows only one open reader at a time.
            dr.Close()
            cmd.CommandText = "dbo.[r_CleryArrestStatsValidation_Year]"
            dr = cmd.ExecuteReader
            dl_CleryArrestValidate.Visible = True
            If Not dr.HasRows Then
                dl_CleryArrestValidate.Visible = False
            End If

            dl_CleryArrestValidate.DataSource = dr
            dl_CleryArrestValidate.DataBind()
            dr.Close()

            Dim Table As New Table
            Table.Attributes.Add("width", "100%")
            Dim TR As New TableRow
            Dim TC As New TableCell

            ' Here the hate-crime result is bound to a DataList like the other two, instead of
            ' being built into tables by hand as in print mode.
            cmd.CommandText = "dbo.[r_CleryHateCrimeStatsValidation_Year]"
            dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            dl_HateCrimeValidate.Visible = True
            If Not dr.HasRows Then
                dl_HateCrimeValidate.Visible = False
            End If
            dl_HateCrimeValidate.DataSource = dr
            dl_HateCrimeValidate.DataBind()
            cn.Close()

        Finally
            ' Releases the reader and the connection if an exception interrupted the Try.
            If Not dr Is Nothing AndAlso Not dr.IsClosed Then
                dr.Close()
            End If
            If cn.State = ConnectionState.Open Then cn.Close()
        End Try
    End Sub


    ''' <summary>
    ''' Columns are not copied in order. Cells 1, 3 and 5 take columns 6, 7 and 8, cells 7, 9 and 11
    ''' take columns 2, 3 and 4, cell 13 takes column 1 and cell 15 takes column 5. Column 0 is
    ''' never shown.
    ''' </summary>
    Private Sub dl_mainCleryValidate_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataListItemEventArgs) Handles dl_mainCleryValidate.ItemDataBound
        If e.Item.ItemType = ListItemType.Item Or e.Item.ItemType = ListItemType.AlternatingItem Then
            Dim dr As System.Data.Common.DbDataRecord
            dr = CType(e.Item.DataItem, System.Data.Common.DbDataRecord)

            Dim L As HtmlControls.HtmlGenericControl
            L = CType(e.Item.Controls(1), HtmlControls.HtmlGenericControl)
            L.InnerText = dr(6)
            L = CType(e.Item.Controls(3), HtmlControls.HtmlGenericControl)
            L.InnerText = dr(7)
            L = CType(e.Item.Controls(5), HtmlControls.HtmlGenericControl)
            L.InnerText = dr(8)
            L = CType(e.Item.Controls(7), HtmlControls.HtmlGenericControl)
            L.InnerText = dr(2)
            L = CType(e.Item.Controls(9), HtmlControls.HtmlGenericControl)
            L.InnerText = dr(3)
            L = CType(e.Item.Controls(11), HtmlControls.HtmlGenericControl)
            L.InnerText = dr(4)
            L = CType(e.Item.Controls(13), HtmlControls.HtmlGenericControl)
            L.InnerText = dr(1)
            L = CType(e.Item.Controls(15), HtmlControls.HtmlGenericControl)
            L.InnerText = dr(5)
        End If
    End Sub

    ''' <summary>
    ''' Positions follow the column order of r_CleryArrestStatsValidation_Year: as in the main
    ''' list, columns 2, 3, 4, 1 and 5 follow the leading columns.
    ''' </summary>
    Private Sub dl_CleryArrestValidate_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataListItemEventArgs) Handles dl_CleryArrestValidate.ItemDataBound
        ' Nine template cells are filled and column 0 is not read. Moving a column in the
        ' procedure means changing the matching dr index here.
        If e.Item.ItemType = ListItemType.Item Or e.Item.ItemType = ListItemType.AlternatingItem Then
            Dim dr As System.Data.Common.DbDataRecord
            dr = CType(e.Item.DataItem, System.Data.Common.DbDataRecord)

            Dim L As HtmlControls.HtmlGenericControl
            L = CType(e.Item.Controls(1), HtmlControls.HtmlGenericControl)
            L.InnerText = dr(6)
            L = CType(e.Item.Controls(3), HtmlControls.HtmlGenericControl)
            L.InnerText = dr(7)
            L = CType(e.Item.Controls(5), HtmlControls.HtmlGenericControl)
            L.InnerText = dr(8)
            L = CType(e.Item.Controls(7), HtmlControls.HtmlGenericControl)
            L.InnerText = dr(9)
            L = CType(e.Item.Controls(9), HtmlControls.HtmlGenericControl)
            L.InnerText = dr(2)
            L = CType(e.Item.Controls(11), HtmlControls.HtmlGenericControl)
            L.InnerText = dr(3)
            L = CType(e.Item.Controls(13), HtmlControls.HtmlGenericControl)
            L.InnerText = dr(4)
            L = CType(e.Item.Controls(15), HtmlControls.HtmlGenericControl)
            L.InnerText = dr(1)
            L = CType(e.Item.Controls(17), HtmlControls.HtmlGenericControl)
            L.InnerText = dr(5)
        End If
    End Sub


    ''' <summary>
    ''' Same nine-cell layout as the arrest validation list, except that the first two cells take
    ''' columns 7 and then 6, in that order. Column 0 is not read.
    ''' </summary>
    Private Sub dl_HateCrimeValidate_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataListItemEventArgs) Handles dl_HateCrimeValidate.ItemDataBound
        If e.Item.ItemType = ListItemType.Item Or e.Item.ItemType = ListItemType.AlternatingItem Then
            Dim dr As System.Data.Common.DbDataRecord
            dr = CType(e.Item.DataItem, System.Data.Common.DbDataRecord)

            Dim L As HtmlControls.HtmlGenericControl
            L = CType(e.Item.Controls(1), HtmlControls.HtmlGenericControl)
            L.InnerText = dr(7)
            L = CType(e.Item.Controls(3), HtmlControls.HtmlGenericControl)
            L.InnerText = dr(6)
            L = CType(e.Item.Controls(5), HtmlControls.HtmlGenericControl)
            L.InnerText = dr(8)
            L = CType(e.Item.Controls(7), HtmlControls.HtmlGenericControl)
            L.InnerText = dr(9)
            L = CType(e.Item.Controls(9), HtmlControls.HtmlGenericControl)
            L.InnerText = dr(2)
            L = CType(e.Item.Controls(11), HtmlControls.HtmlGenericControl)
            L.InnerText = dr(3)
            L = CType(e.Item.Controls(13), HtmlControls.HtmlGenericControl)
            L.InnerText = dr(4)
            L = CType(e.Item.Controls(15), HtmlControls.HtmlGenericControl)
            L.InnerText = dr(1)
            L = CType(e.Item.Controls(17), HtmlControls.HtmlGenericControl)
            L.InnerText = dr(5)
        End If
    End Sub


End Class
