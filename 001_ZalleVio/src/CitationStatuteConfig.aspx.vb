Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls

''' <summary>
''' Lists, adds, edits and removes statutes. Each change calls a stored procedure and then
''' getStatuteList rebinds rptrStatutes, so the list reflects the database after every action. Row
''' controls are located by fixed positions in each DataList item's Controls collection.
''' </summary>
Public Class CitationStatuteConfig
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' ItemDataBound and ItemCommand find row controls by index, so reordering the item or edit
    ''' templates means updating those indexes too.
    ''' </summary>
    Protected WithEvents rptrStatutes As Global.System.Web.UI.WebControls.DataList
    Protected WithEvents lblCurrentStatutes As Global.System.Web.UI.WebControls.Label
    Protected WithEvents pnlStatutes As Global.System.Web.UI.WebControls.Panel
    ''' <summary>
    ''' Set invalid directly from code rather than by a server validate handler, so Page.IsValid
    ''' picks it up in btnAddStatute_Click.
    ''' </summary>
    Protected WithEvents CustomValidator1 As Global.System.Web.UI.WebControls.CustomValidator
    Protected WithEvents btnAddStatute As Global.System.Web.UI.WebControls.Button
    Protected WithEvents tbFineAmount As Global.JalteNor.ZENMERELTextBox
    Protected WithEvents tbStatuteDescription As Global.JalteNor.ZENMERELTextBox
    Protected WithEvents tbStatuteTitle As Global.JalteNor.ZENMERELTextBox
    Protected WithEvents PagePanel As Global.System.Web.UI.WebControls.Panel
    Protected WithEvents Title As Global.System.Web.UI.WebControls.Label
    Protected WithEvents Label1 As Global.System.Web.UI.WebControls.Label

    Private designerPlaceholderDeclaration As System.Object

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Binds only on the first request. On postbacks the DataList is rebuilt from view state, and
    ''' the event handlers rebind after each change.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not IsPostBack Then
            getStatuteList()
        End If
    End Sub

    Private Sub Page_PreRender(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.PreRender
        If tbStatuteTitle.Visible() Then
            tbStatuteTitle.SetFocus()
        End If
    End Sub

    ''' <summary>
    ''' Binds the reader straight to the DataList, so each item's DataItem is a DbDataRecord.
    ''' ItemDataBound reads ordinal 0 as the statute key, 1 as the title, 2 as the description and 3
    ''' as the fine amount.
    ''' </summary>
    Private Sub getStatuteList()

        Dim reader As SqlDataReader
        Dim cnn As New SqlClient.SqlConnection(Application("SQLConnectionString"))
        Dim cmd As SqlClient.SqlCommand

        'Set up command
        cmd = New SqlCommand
        cmd.CommandText = "dbo.[StatuteAllColumnsList]"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = cnn

        cnn.Open()
        ' CloseConnection ties the connection's lifetime to the reader, so the reader.Close below
        ' also closes cnn.
        reader = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        If reader.HasRows Then
            rptrStatutes.DataSource = reader
            rptrStatutes.DataBind()
            ' Clears any earlier "No Statutes on record" text once rows exist again.
            lblCurrentStatutes.Text = String.Empty
        Else
            lblCurrentStatutes.Text = "No Statutes on record"
            rptrStatutes.DataSource = New DataTable ' an empty source: Mono's DataList keeps no item count across postbacks after binding Nothing
            rptrStatutes.DataBind()
        End If
        reader.Close()

    End Sub


    ''' <summary>
    ''' Sets the fine amount of the row being edited. The statute key comes from
    ''' ViewState("edititem"), which the "edit" command stores. Parameters are filled by position in
    ''' the order they were added.
    ''' </summary>
    Private Sub UpdateStatute(ByVal amount As Decimal)
        Dim cnn As New SqlClient.SqlConnection(Application("SQLConnectionString"))
        Dim cmd As SqlClient.SqlCommand

        'Set up command
        cmd = New SqlCommand
        cmd.CommandText = "dbo.[StatuteUpdateFineAmount]"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = cnn
        cmd.Parameters.Add(New SqlParameter("@fk_user", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@fk_statute", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@fineamount", SqlDbType.Money, 8))

        With cmd.Parameters
            .Item(0).Value = Session("userguid")
            .Item(1).Value = ViewState("edititem")
            ' A zero amount leaves the parameter value unset instead of sending 0. A blank box,
            ' which the submit handler turns into 0, and a typed 0 are therefore treated alike.
            If amount <> 0D Then
                .Item(2).Value = amount
            End If

        End With


        ' Finally closes the connection even when the procedure raises an error; the exception
        ' still reaches the caller.
        Try
            cnn.Open()
            cmd.ExecuteNonQuery()
        Finally
            cnn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Returns True only when the trimmed text parses as a Double under the current culture. For
    ''' example, "12.50" gives True, while "abc" and "   " give False.
    ''' </summary>
    Private Function ValidateCurrency(ByVal testValue As String) As Boolean

        testValue = testValue.Trim

        If testValue = String.Empty Then
            Return False
        End If

        Try

            Dim i As Double = Double.Parse(testValue)

            Return True
        Catch ex As Exception

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Validates the form, inserts the statute, clears the inputs on success and rebinds the list.
    ''' </summary>
    Private Sub btnAddStatute_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddStatute.Click
        If tbStatuteTitle.Text.Trim = String.Empty Then

            ' Marks the title box's own required validator invalid so the page-level IsValid check
            ' below fails.
            tbStatuteTitle.RequiredFieldValidator.IsValid = False
            tbStatuteTitle.RequiredFieldValidator.ErrorMessage = "You must specify a statute title."
        Else

            tbStatuteTitle.RequiredFieldValidator.IsValid = True
        End If

        'now, validate the amount string
        If tbFineAmount.Text.Trim.Length > 0 AndAlso Not ValidateCurrency(tbFineAmount.Text.Trim) Then

            CustomValidator1.IsValid = False
            CustomValidator1.ErrorMessage = "Must enter a valid currency for the fine amount, or leave blank."

        End If

        ' Me.IsValid combines every validator on the page, including the two set above, so no
        ' insert runs when either fails.
        If Not Me.IsValid Then
            Return
        End If

        Dim cnn As New SqlClient.SqlConnection(Application("SQLConnectionString"))
        Dim cmd As SqlClient.SqlCommand


        'set up command
        cmd = New SqlCommand
        cmd.CommandText = "dbo.[StatuteInsert]"
        cmd.CommandType = CommandType.StoredProcedure
        cmd.Connection = cnn
        cmd.Parameters.Add(New SqlParameter("@fk_user", SqlDbType.Int, 4))
        cmd.Parameters.Add(New SqlParameter("@statute", SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New SqlParameter("@description", SqlDbType.VarChar, 50))
        cmd.Parameters.Add(New SqlParameter("@fineamount", SqlDbType.Money, 8))


        With cmd.Parameters
            .Item(0).Value = Session("userguid")
            .Item(1).Value = tbStatuteTitle.Text.Trim
            ' An empty description or amount leaves that parameter's value unset rather than
            ' sending an empty string or 0.
            If tbStatuteDescription.Text.Trim <> String.Empty Then
                .Item(2).Value = tbStatuteDescription.Text.Trim
            End If
            If tbFineAmount.Text.Trim <> String.Empty Then
                ' The text already passed ValidateCurrency; Decimal matches the Money column type.
                .Item(3).Value = Decimal.Parse(tbFineAmount.Text.Trim)
            End If

        End With

        Try
            cnn.Open()
            cmd.ExecuteNonQuery()
            clearfields()

        Catch ex As SqlException

            ' A duplicate title is reported through the procedure's own error text via the
            ' validator. clearfields is skipped, so the user can correct the entry. Other SQL
            ' errors propagate.
            If ex.Message.IndexOf("statute already exists") >= 0 Then
                CustomValidator1.IsValid = False
                CustomValidator1.ErrorMessage = ex.Message

            Else
                Throw ex
            End If

        Finally
            cnn.Close()
        End Try

        ' Rebinds after both a successful insert and a reported duplicate.
        getStatuteList()


    End Sub

    ''' <summary>
    ''' Command names match those assigned in ItemDataBound. Each handled case falls through to the
    ''' rebind at the end, which is what makes an EditItemIndex change render.
    ''' </summary>
    Private Sub rptrStatutes_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataListCommandEventArgs) Handles rptrStatutes.ItemCommand
        Select Case e.CommandName

            Case "remove"

                Dim cmd As SqlClient.SqlCommand

                Dim cnn As New SqlClient.SqlConnection(Application("SQLConnectionString"))

                'Set up command

                cmd = New SqlCommand
                cmd.CommandText = "dbo.[StatuteDelete]"
                cmd.CommandType = CommandType.StoredProcedure
                cmd.Connection = cnn
                cmd.Parameters.Add(New SqlParameter("@fk_user", SqlDbType.Int, 4))
                cmd.Parameters.Add(New SqlParameter("@fk_Statute", SqlDbType.Int, 4))


                With cmd.Parameters
                    .Item(0).Value = Session("userguid")
                    ' CommandArgument holds the statute key as text, set from ordinal 0 in
                    ' ItemDataBound.
                    .Item(1).Value = Integer.Parse(CType(e.CommandArgument, String))
                End With

                Try
                    cnn.Open()
                    cmd.ExecuteNonQuery()
                Finally
                    cnn.Close()
                End Try

            Case "edit"
                ' Rebinding with this index renders the row through the edit template. The key is
                ' kept in view state so UpdateStatute can read it on the submit postback.
                rptrStatutes.EditItemIndex = e.Item.ItemIndex
                Me.ViewState.Add("edititem", e.CommandArgument)

            Case "cancelchanges"
                rptrStatutes.EditItemIndex = -1
                ViewState.Remove("edititem")

            Case "submitchanges"
                Dim fineamount As Decimal
                Dim amountBox As JalteNor.ZENMERELTextBox
                ' Controls(3) in the edit item is the amount box that ItemDataBound filled.
                amountBox = CType(e.Item.Controls(3), JalteNor.ZENMERELTextBox)

                If amountBox.Text.Trim.Length > 0 Then
                    Try
                        fineamount = Decimal.Parse(amountBox.Text.Trim)
                    Catch ex As Exception
                        CustomValidator1.IsValid = False
                        CustomValidator1.ErrorMessage = "Must enter a valid currency for the fine amount, or leave blank."
                        ' Returns before the rebind, so the row stays in edit mode with the user's
                        ' text and the validator message.
                        Return
                    End Try
                Else
                    Dim zeroAmount As New Decimal
                    ' Zero makes UpdateStatute leave the fine parameter unset.
                    fineamount = zeroAmount
                End If

                UpdateStatute(fineamount)
                ViewState.Remove("edititem")
                rptrStatutes.EditItemIndex = -1


        End Select

        getStatuteList()
    End Sub

    ''' <summary>
    ''' Fills each row by control index. Normal and alternating items use 1 edit button, 3 remove
    ''' button, 5 title, 7 fine and 9 description. Edit items use 1 title, 3 amount box, 5
    ''' description, 7 submit and 9 cancel.
    ''' </summary>
    Private Sub rptrStatutes_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataListItemEventArgs) Handles rptrStatutes.ItemDataBound
        If e.Item.ItemType = ListItemType.AlternatingItem Or e.Item.ItemType = ListItemType.Item Then

            Dim dr As System.Data.Common.DbDataRecord = CType(e.Item.DataItem, System.Data.Common.DbDataRecord)
            Dim c As Label
            'statute
            c = CType(e.Item.Controls(5), Label)
            c.Text = CType(dr.Item(1), String)
            'fine amount
            c = CType(e.Item.Controls(7), Label)
            ' Parsed as (value Is DBNull) = False, so this branch runs only for a non-null fine.
            If (dr.Item(3) Is System.DBNull.Value = False) Then
                ' Currency format follows the current culture, for example 25 appears as "$25.00"
                ' under en-US.
                c.Text = Format(dr.Item(3), "c")
            Else
                c.Text = String.Empty
            End If

            'set up edit button
            Dim b As Button
            b = CType(e.Item.Controls(1), Button)
            b.Text = "Edit Amount"
            b.CommandName = "edit"
            b.CommandArgument = CType(dr.Item(0), String)

            'set up remove button
            b = CType(e.Item.Controls(3), Button)
            b.Text = "Remove"
            b.CommandName = "remove"
            b.CommandArgument = CType(dr.Item(0), String)

            'description
            c = CType(e.Item.Controls(9), Label)
            If (dr.Item(2) Is System.DBNull.Value = False) Then
                c.Text = CType(dr.Item(2), String)
            Else
                c.Text = String.Empty
            End If
        ElseIf e.Item.ItemType = ListItemType.EditItem Then

            Dim emptylabel As Label
            Dim dr As System.Data.Common.DbDataRecord = CType(e.Item.DataItem, System.Data.Common.DbDataRecord)
            Dim c As Button
            'submit changes button
            c = CType(e.Item.Controls(7), Button)
            c.Text = "Submit"
            c.CommandName = "submitchanges"
            c.CommandArgument = CType(Me.ViewState("statuteEdit"), String)

            'cancel changes
            c = CType(e.Item.Controls(9), Button)
            c.Text = "Cancel"
            c.CommandName = "cancelchanges"

            'statute column
            emptylabel = CType(e.Item.Controls(1), Label)
            emptylabel.Text = CType(dr.Item(1), String)

            'fine amount column
            Dim textbox As JalteNor.ZENMERELTextBox
            textbox = CType(e.Item.Controls(3), JalteNor.ZENMERELTextBox)
            If (dr.Item(3) Is System.DBNull.Value = False) Then
                ' A plain number without currency symbol or grouping, for example 1234.5 becomes
                ' "1234.50", so Decimal.Parse can read it back on submit.
                textbox.Text = Format(dr.Item(3), "######0.00")
            Else
                textbox.Text = String.Empty
            End If

            'description column
            emptylabel = CType(e.Item.Controls(5), Label)
            If (dr.Item(2) Is System.DBNull.Value = False) Then
                emptylabel.Text = CType(dr.Item(2), String)
            Else
                emptylabel.Text = String.Empty
            End If
        End If
    End Sub

    ''' <summary>
    ''' Called only after a successful insert.
    ''' </summary>
    Private Sub clearfields()

        tbFineAmount.Text = String.Empty
        tbStatuteDescription.Text = String.Empty
        tbStatuteTitle.Text = String.Empty
    End Sub
End Class
