' Backs a settings control that turns an ODBC contact source on or off and edits its DSN
' credentials and source table. On load it applies the background color, then reads the stored
' enable flag. If the flag is TRUE it ticks the checkbox and fills the DSN and source fields. When
' a flag row exists, every editing control is locked until Setup is clicked, and Save writes the
' source table and locks them again. Ticking the checkbox, whether by the user or by code, writes
' the flag straight back to the database.
Imports System.Data.Odbc
Imports ZenmerelExtensibility

Public Class ctlODBCContact
    Dim extData As IOdbcContactProvider


#Region "Setup"

    Private Sub ctlODBCContact_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Refresh_Theme()
        ODBC_Check()
    End Sub

    Private Sub Refresh_Theme()
        Me.BackColor = UserSettings.Call_Background_Color

    End Sub

    Private Sub Check_Current_Settings()
    End Sub

#End Region


    Private Sub Load_Mappings(DT As DataTable)

    End Sub

    Private Sub Clear_Mappings()

    End Sub

    Private Sub Load_Dispatch_Dropdowns()

    End Sub

    ''' <summary>
    ''' Only the first returned row is read: column 0 is added as the data source entry and column 1
    ''' fills the table box. With no rows, a single "Default" entry is selected and the table box is
    ''' cleared.
    ''' </summary>
    Private Sub Load_ODBC_Dropdowns()
        Dim Params As New ArrayList
        Dim DT As DataTable

        DT = Data_Fetcher.Get_Data("Dispatch_V2_ODBC_SourceInfo", Params)

        If DT.Rows.Count > 0 Then

            Me.cbDataSource.Items.Add(DT.Rows(0)(0))
            cbDataSource.SelectedIndex = 0

            Me.tbTable.Text = DT.Rows(0)(1).ToString

        Else

            Me.cbDataSource.Items.Add("Default")
            cbDataSource.SelectedIndex = 0

            Me.tbTable.Text = ""

        End If
    End Sub

    Private Sub Save_ODBC_Info()
        ' Each parameter is a four-slot array of name, SqlDbType, size and value, and Params holds
        ' one array per parameter. ReDim MyArray(3) gives exactly those slots 0 to 3.
        Dim Params As New ArrayList, MyArray() As Object

        ReDim MyArray(3)
        MyArray(0) = "@SourceTable"
        MyArray(1) = SqlDbType.VarChar
        MyArray(2) = 50
        MyArray(3) = tbTable.Text

        Params.Add(MyArray)

        Data_Fetcher.Execute("Dispatch_V2_ODBC_SaveSourceInfo", Params)

    End Sub

    Private Sub ODBC_Check()
        Dim Params As New ArrayList
        Dim DT As DataTable

        DT = Data_Fetcher.Get_Data("Dispatch_V2_ODBC", Params)

        Dim TempSTR As String

        ' With no rows, nothing is set, so the checkbox and controls keep their designer state and
        ' are not locked here.
        If DT.Rows.Count > 0 Then

            TempSTR = DT.Rows(0)(0).ToString

            ' ToUpper makes the match case-insensitive, so "true" or "True" also enables it. This
            ' matches the uppercase text that the CheckedChanged handler stores.
            If TempSTR.ToUpper = "TRUE" Then
                Enable_ODBC(True)
                Load_ODBC_Dropdowns()
            Else
                Enable_ODBC(False)
            End If

            EnableDisable_All_Controls(False)

        End If

    End Sub

    Private Sub Enable_ODBC(val As Boolean)

        ' In WinForms, changing Checked raises CheckedChanged, so enabling here from the unchecked
        ' default also writes "TRUE" back through the update procedure.
        ckEnableContactODBC.Checked = val

        If val = True Then
            Load_DSN_Settings()
            Load_External_Data_Types()
            Load_Dispatch_Dropdowns()
            Check_Current_Settings()
        End If
    End Sub

    Private Sub Load_DSN_Settings()
        Dim Params As New ArrayList, DT As DataTable
        Dim MyArray(), MyArray2() As Object

        ReDim MyArray(3)
        MyArray(0) = "@fk_User"
        MyArray(1) = SqlDbType.Int
        MyArray(2) = 4
        ' The DSN settings are fetched per signed-in user and combined with the fixed query type
        ' below.
        MyArray(3) = GlobalSettings.Authentication.ActiveUser.Id

        Params.Add(MyArray)

        ReDim MyArray2(3)
        MyArray2(0) = "@pk_OdbcQueryType"
        MyArray2(1) = SqlDbType.Int
        MyArray2(2) = 4
        MyArray2(3) = 100

        Params.Add(MyArray2)

        DT = Data_Fetcher.Get_Data("OdbcQueryGet", Params)


        ' The row is read by column name. If no row comes back, the three boxes keep whatever text
        ' they already had.
        If DT.Rows.Count > 0 Then
            tbDSN.Text = DT.Rows(0)("DSN").ToString
            tbUserName.Text = DT.Rows(0)("UserName").ToString
            tbPassword.Text = DT.Rows(0)("Password").ToString
        End If

    End Sub


    Private Sub Load_External_Data_Types()

    End Sub

    Private Sub Save_Mappings()

        Save_ODBC_Info()

    End Sub


    Private Sub ckEnableContactODBC_CheckedChanged(sender As Object, e As System.EventArgs) Handles ckEnableContactODBC.CheckedChanged
        Dim Params As New ArrayList
        Dim MyArray() As Object

        ReDim MyArray(3)
        MyArray(0) = "@Val"
        MyArray(1) = SqlDbType.VarChar
        MyArray(2) = 10
        ' Boolean.ToString gives "True" or "False". Uppercasing stores "TRUE" or "FALSE", which
        ' fits the VarChar(10) size.
        MyArray(3) = ckEnableContactODBC.Checked.ToString.ToUpper

        Params.Add(MyArray)

        Data_Fetcher.Execute("Dispatch_V2_ODBC_Update", Params)
    End Sub

    Private Sub btnSetup_Click(sender As System.Object, e As System.EventArgs) Handles btnSetup.Click
        EnableDisable_All_Controls(True)
    End Sub


    Private Sub btnTest_Click(sender As Object, e As EventArgs) Handles btnTest.Click

        ' Builds an ODBC string from the three boxes as typed, for example "DSN=x;UID=y;PWD=z;".
        Dim con As New System.Data.Odbc.OdbcConnection("DSN=" & Me.tbDSN.Text & ";UID=" & Me.tbUserName.Text & ";PWD=" & Me.tbPassword.Text & ";")

        Try

            con.Open()

        Catch ex As Exception
            ' On failure, a general hint is shown first and then the driver's own message. Exit
            ' Sub skips the success message.
            MessageBox.Show("There was an error connecting to your data source.  Please check your settings and try again", "ODBC Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            MessageBox.Show(ex.Message.ToString, "ODBC Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try


        con.Dispose()

        MessageBox.Show("Successful!", "ODBC Connection", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

    End Sub

    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click
        ' Save_Mappings currently writes only the source table text. The controls are then locked
        ' until Setup is clicked again.
        Save_Mappings()
        EnableDisable_All_Controls(False)
    End Sub


    ''' <summary>
    ''' Passing True unlocks every editable field, and passing False locks them all, which gives the
    ''' locked and unlocked states used by Setup, Save and the load check.
    ''' </summary>
    Private Sub EnableDisable_All_Controls(val As Boolean)
        btnSave.Enabled = val
        btnTest.Enabled = val

        tbDSN.Enabled = val
        tbUserName.Enabled = val
        tbPassword.Enabled = val
        cbDataSource.Enabled = val

        tbTable.Enabled = val


        cb1.Enabled = val
        cb2.Enabled = val
        cb3.Enabled = val
        cb4.Enabled = val
        cb5.Enabled = val
        cb6.Enabled = val
        cb7.Enabled = val
        cb8.Enabled = val
        cb9.Enabled = val
        cb10.Enabled = val
        cb11.Enabled = val
        cb12.Enabled = val
        cb13.Enabled = val
        cb14.Enabled = val
        cb15.Enabled = val
        cb16.Enabled = val
        cb17.Enabled = val
        cb18.Enabled = val
        cb19.Enabled = val
        cb20.Enabled = val

        cbo1.Enabled = val
        cbo2.Enabled = val
        cbo3.Enabled = val
        cbo4.Enabled = val
        cbo5.Enabled = val
        cbo6.Enabled = val
        cbo7.Enabled = val
        cbo8.Enabled = val
        cbo9.Enabled = val
        cbo10.Enabled = val
        cbo11.Enabled = val
        cbo12.Enabled = val
        cbo13.Enabled = val
        cbo14.Enabled = val
        cbo15.Enabled = val
        cbo16.Enabled = val
        cbo17.Enabled = val
        cbo18.Enabled = val
        cbo19.Enabled = val
        cbo20.Enabled = val
    End Sub

End Class
