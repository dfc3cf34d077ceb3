' Runs a stored-procedure search for entity records on each page load and binds the resulting rows
' to a data list for printing. LoadContacts builds a command with 28 declared parameters and fills
' them from query values, the session user and a global key. It executes with a reader that closes
' its connection when the reader closes. The ItemDataBound handler then runs once per bound row
' and replaces an empty full name with "(unknown)". Most values are assigned by parameter
' position, so the declaration order and the assignment indexes must stay in step.
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls

Partial Class MasterNamePrint
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' There is no postback check, so the search runs again on every request to the page.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.LoadContacts()
    End Sub

    ''' <summary>
    ''' Parameters that are never assigned keep a Nothing value, which SqlClient treats as not
    ''' supplied, so the procedure's own defaults apply for those filters.
    ''' </summary>
    Private Sub LoadContacts()
     
            ' Stays Nothing until ExecuteReader succeeds, which is how the Finally block knows
            ' whether a reader exists to close.
            Dim sqlDataReader As SqlDataReader
            Dim oConn As SqlConnection = New SqlConnection(CType(Application("SQLConnectionString"), String))
            Dim sqlSearchC As SqlCommand
            sqlSearchC = New SqlCommand
            'Set the command text (stored procedure name)
            sqlSearchC.CommandText = "dbo.[EntityFind4]"
            'Set command type to stored procedure
            sqlSearchC.CommandType = CommandType.StoredProcedure
            'Set the Connection to our global sqlConnection
            sqlSearchC.Connection = oConn
            'Add the parameters for the stored procedure
            sqlSearchC.Parameters.Add(New SqlParameter("@fk_User", SqlDbType.Int, 4))
            ' Each declaration's position is the index used below, for example @FirstName is 1 and
            ' @SSNumber is 25, so inserting or reordering a parameter here shifts every value
            ' assigned by index.
            sqlSearchC.Parameters.Add(New SqlParameter("@FirstName", SqlDbType.VarChar, 50))
            sqlSearchC.Parameters.Add(New SqlParameter("@MiddleName", SqlDbType.VarChar, 50))
            sqlSearchC.Parameters.Add(New SqlParameter("@LastName", SqlDbType.VarChar, 50))
            sqlSearchC.Parameters.Add(New SqlParameter("@Age", SqlDbType.Int, 4))
            sqlSearchC.Parameters.Add(New SqlParameter("@ageRange", SqlDbType.Int, 4))
            sqlSearchC.Parameters.Add(New SqlParameter("@StreetNumber", SqlDbType.VarChar, 20))
            sqlSearchC.Parameters.Add(New SqlParameter("@fk_Direction", SqlDbType.Int, 4))
            sqlSearchC.Parameters.Add(New SqlParameter("@Street", SqlDbType.VarChar, 50))
            sqlSearchC.Parameters.Add(New SqlParameter("@fk_StreetType", SqlDbType.Int, 4))
            sqlSearchC.Parameters.Add(New SqlParameter("@Apartment", SqlDbType.VarChar, 50))
            sqlSearchC.Parameters.Add(New SqlParameter("@City", SqlDbType.VarChar, 50))
            sqlSearchC.Parameters.Add(New SqlParameter("@State", SqlDbType.VarChar, 5))
            sqlSearchC.Parameters.Add(New SqlParameter("@ZIP", SqlDbType.VarChar, 20))
            sqlSearchC.Parameters.Add(New SqlParameter("@fk_Gender", SqlDbType.Int, 4))
            sqlSearchC.Parameters.Add(New SqlParameter("@fk_Race", SqlDbType.Int, 4))
            sqlSearchC.Parameters.Add(New SqlParameter("@fk_HairColor", SqlDbType.Int, 4))
            sqlSearchC.Parameters.Add(New SqlParameter("@fk_EyeColor", SqlDbType.Int, 4))
            sqlSearchC.Parameters.Add(New SqlParameter("@Height", SqlDbType.Int, 4))
            sqlSearchC.Parameters.Add(New SqlParameter("@heightRange", SqlDbType.Int, 4))
            sqlSearchC.Parameters.Add(New SqlParameter("@Weight", SqlDbType.Int, 4))
            sqlSearchC.Parameters.Add(New SqlParameter("@weightRange", SqlDbType.Int, 4))
            sqlSearchC.Parameters.Add(New SqlParameter("@IsUseCaution", SqlDbType.Bit, 1))
            sqlSearchC.Parameters.Add(New SqlParameter("@AdvancedSearchType", SqlDbType.Int, 4))
            sqlSearchC.Parameters.Add(New SqlParameter("@Input", SqlDbType.VarChar, 50))
            sqlSearchC.Parameters.Add(New SqlParameter("@SSNumber", SqlDbType.VarChar, 40))
            sqlSearchC.Parameters.Add(New SqlParameter("@ShowAll", SqlDbType.Bit, 1))
            sqlSearchC.Parameters.Add(New SqlParameter("@EncryptionKey", SqlDbType.VarChar, 50))
            ' Only @EncryptionKey and @ShowAll are set by name; all other values go by index 0
            ' through 25.
            With sqlSearchC.Parameters
                .Item("@EncryptionKey").Value = ZENMERELGlobals.EncryptionKey

                ' Index 0 is @fk_User, taken from the session value with no check that it is
                ' present.
                .Item(0).Value = Session("userguid")



                ' The three name filters fall back to an empty string instead of staying unset, so
                ' they are always sent to the procedure.
                If Not Request("f") Is Nothing Then
                    .Item(1).Value = Request("f").ToString()
                Else
                    .Item(1).Value = ""
                End If
                If Not Request("m") Is Nothing Then
                    .Item(2).Value = Request("m").ToString()
                Else
                    .Item(2).Value = ""
                End If
                If Not Request("l") Is Nothing Then
                    .Item(3).Value = Request("l").ToString()
                Else
                    .Item(3).Value = ""
                End If
                If Not Request("a") Is Nothing Then
                    ' Integer.Parse throws FormatException for non-numeric input such as "a=abc",
                    ' which stops the page before the connection is opened.
                    .Item(4).Value = Integer.Parse(Request("a"))
                End If
                If Not Request("arange") Is Nothing Then
                    .Item(5).Value = Integer.Parse(Request("arange"))
                End If
                If Not Request("stnum") Is Nothing Then
                    .Item(6).Value = Request("stnum")
                End If
                If Not Request("stdir") Is Nothing Then
                    ' The raw string is bound to an Int parameter, so SqlClient converts it only
                    ' at execution, and a non-numeric value fails inside the Try.
                    .Item(7).Value = Request("stdir")
                End If
                If Not Request("stname") Is Nothing Then
                    .Item(8).Value = Request("stname").ToString()
                End If
                If Not Request("sttype") Is Nothing Then
                    .Item(9).Value = Request("sttype")
                End If
                If Not Request("apt") Is Nothing Then
                    .Item(10).Value = Request("apt")
                End If
                If Not Request("city") Is Nothing Then
                    .Item(11).Value = Request("city")
                End If
                If Not Request("state") Is Nothing Then
                    .Item(12).Value = Request("state")
                End If
                If Not Request("zip") Is Nothing Then
                    .Item(13).Value = Request("zip")
                End If
                If Not Request("g") Is Nothing Then
                    .Item(14).Value = Request("g")
                End If
                If Not Request("r") Is Nothing Then
                    .Item(15).Value = Request("r")
                End If
                If Not Request("hair") Is Nothing Then
                    .Item(16).Value = Request("hair")
                End If
                If Not Request("e") Is Nothing Then
                    .Item(17).Value = Request("e")
                End If
                If Not Request("h") Is Nothing Then
                    .Item(18).Value = Integer.Parse(Request("h"))
                End If
                If Not Request("hrange") Is Nothing Then
                    .Item(19).Value = Integer.Parse(Request("hrange"))
                End If
                If Not Request("w") Is Nothing Then
                    .Item(20).Value = Integer.Parse(Request("w"))
                End If
                If Not Request("wrange") Is Nothing Then
                    .Item(21).Value = Integer.Parse(Request("wrange"))
                End If
                If Not Request("c") Is Nothing Then
                    ' The mere presence of "c", whatever its value, turns on @IsUseCaution; when
                    ' it is absent, the parameter stays unset.
                    .Item(22).Value = True
                End If
                If Not Request("isadv") Is Nothing Then
                    ' When "isadv" is missing, the search type defaults to 0, so the parameter is
                    ' always supplied.
                    .Item(23).Value = Request("isadv")
                Else
                    .Item(23).Value = 0
                End If
                If Not Request("adv") Is Nothing Then
                    .Item(24).Value = Request("adv")
                End If
                If Not Request("ss") Is Nothing Then
                    .Item(25).Value = Request("ss")
                End If

                ' This is forced True for the printed list, whatever the request contains.
                .Item("@ShowAll").Value = True
            End With
            'Open the connection and execute
            Try
                ' The connection is opened inside Try so the Finally block cleans up if opening or
                ' executing fails.
                oConn.Open()
                'bind the list to the data reader returned by the command object
                sqlDataReader = sqlSearchC.ExecuteReader(CommandBehavior.CloseConnection)
                ' The reader is bound directly, so each data list item receives a DbDataRecord for
                ' the current row while the reader is read forward once.
                Me.dlSearchResults.DataSource = sqlDataReader
                'bind the data
                Me.dlSearchResults.DataBind()
               
                ' Closing after DataBind is harmless because CloseConnection already ties the
                ' connection to the reader.
                oConn.Close()
            Finally
                ' This covers failures before or during ExecuteReader, where the reader was never
                ' created.
                If Not (sqlDataReader Is Nothing) Then
                    If sqlDataReader.IsClosed = False Then
                        sqlDataReader.Close()
                    End If

                End If
                ' If ExecuteReader failed after Open, no reader owns the connection, so it is
                ' closed here.
                If oConn.State = ConnectionState.Open Then
                    oConn.Close()
                End If

            End Try
        End Sub

        ''' <summary>
        ''' Called once for every item created while binding; header, footer and separator items are
        ''' skipped by the type check.
        ''' </summary>
        Private Sub dlSearchResults_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataListItemEventArgs) Handles dlSearchResults.ItemDataBound
            If e.Item.ItemType = ListItemType.AlternatingItem Or e.Item.ItemType = ListItemType.Item Then
                Dim row As System.Data.Common.DbDataRecord
                ' The cast holds because the data source is a SqlDataReader, whose enumerated rows
                ' are DbDataRecord objects.
                row = CType(e.Item.DataItem, System.Data.Common.DbDataRecord) 'Set the datarecord to current row object.
                ' Only a zero-length name is replaced, so the hlName link still has visible text
                ' to click.
                If CType(row("FullName"), String).Length = 0 Then
                    CType(e.Item.FindControl("hlName"), HyperLink).Text = "(unknown)"
                End If
            End If
        End Sub
End Class
