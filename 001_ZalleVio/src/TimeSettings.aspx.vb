Imports System.Data.SqlClient

Public Class TimeSettings
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region


    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Put user code to initialize the page here
        If Not IsPostBack Then
            PopulateTimezoneList()
            GetTimeSettings()
        End If
        ' Runs on every request, so the label follows the zone currently selected in the dropdown.
        ' It shows the daylight time first, then the standard time, whatever the checkbox says;
        ' for example EST at 15:00 UTC gives 11:00 - 10:00.
        lblCurrentTime.Text = "Current system time based on your settings: " & GetTime(System.DateTime.UtcNow, True, GetOffset(ddlTimeZone.SelectedValue)) & " - " & GetTime(System.DateTime.UtcNow, False, GetOffset(ddlTimeZone.SelectedValue))
    End Sub

    ''' <summary>
    ''' Maps a zone code to whole hours from UTC. Any unknown or empty code returns 0, so the clock
    ''' shows plain UTC. SaveTimeSettings repeats this table, so a zone added here must be added
    ''' there too.
    ''' </summary>
    Private Function GetOffset(ByVal timeZone As String) As Integer
        Select Case timeZone
            Case "HAST"
                Return -10
            Case "AKST"
                Return -9
            Case "PST"
                Return -8
            Case "MST"
                Return -7
            Case "CST"
                Return -6
            Case "EST"
                Return -5
            Case "AST"
                Return -4
            Case Else
                Return 0
        End Select
    End Function

    ''' <summary>
    ''' Adds the offset as whole hours; daylight adds one more hour. For example offset -8 with
    ''' daylight becomes -7, so 20:00 UTC turns into 13:00.
    ''' </summary>
    Private Function GetTime(ByVal utcDate As Date, ByVal isOnDaylight As Boolean, ByVal offSet As Integer) As DateTime
        Dim timeToAdd As TimeSpan
        If isOnDaylight Then
            timeToAdd = New TimeSpan(offSet + 1, 0, 0)
            Return utcDate.Add(timeToAdd)
        Else
            timeToAdd = New TimeSpan(offSet, 0, 0)
            Return utcDate.Add(timeToAdd)
        End If

    End Function

    ''' <summary>
    ''' The item values must match the codes GetOffset knows and the TimeZone values already stored,
    ''' or loading and offset lookup will not line up.
    ''' </summary>
    Private Sub PopulateTimezoneList()
        ddlTimeZone.Items.Add(New ListItem("(UTC-10) Hawaii-Aleutian", "HAST"))
        ddlTimeZone.Items.Add(New ListItem("(UTC-09) Alaska", "AKST"))
        ddlTimeZone.Items.Add(New ListItem("(UTC-08) Pacific Standard Time", "PST"))
        ddlTimeZone.Items.Add(New ListItem("(UTC-07) Mountain Standard Time", "MST"))
        ddlTimeZone.Items.Add(New ListItem("(UTC-06) Central Standard Time", "CST"))
        ddlTimeZone.Items.Add(New ListItem("(UTC-05) Eastern Standard Time", "EST"))
        ddlTimeZone.Items.Add(New ListItem("(UTC-04) Atlantic Standard Time", "AST"))
    End Sub

    Private Sub GetTimeSettings()
        Dim cmd As New SqlCommand
        Dim connection As New SqlConnection(CType(Application.Item("SQLConnectionString"), String))
        Dim result As Object
        With cmd
            .Connection = connection
            .CommandType = System.Data.CommandType.StoredProcedure
            .CommandText = "DataGet"
            Try
                .Parameters.Add("@dataType", SqlDbType.VarChar, 50)
                connection.Open()

                .Parameters(0).Value = "TimeMode"
                result = cmd.ExecuteScalar
                ' A NULL column (DBNull) and no row at all (Nothing) both leave the radio buttons
                ' as the markup set them.
                If result IsNot DBNull.Value Then
                    If result IsNot Nothing Then
                        ' Any stored value other than exactly "MILITARY" selects AM/PM.
                        If result = "MILITARY" Then
                            rdoMilitary.Checked = True
                        Else
                            rdoAMPM.Checked = True
                        End If
                    End If
                End If

                .Parameters(0).Value = "TimeZone"
                result = cmd.ExecuteScalar
                If result IsNot DBNull.Value Then
                    ' If the stored code is not one of the list values, setting SelectedValue
                    ' throws; the Finally still closes the connection.
                    If result IsNot Nothing Then ddlTimeZone.SelectedValue = DirectCast(result, String)
                End If

                .Parameters(0).Value = "UseDaylightSavings"
                result = cmd.ExecuteScalar
                If result IsNot DBNull.Value Then
                    If result IsNot Nothing Then
                        ' Compared in lower case, so "True" and "true" both check the box; a
                        ' missing, NULL or any other value unchecks it.
                        If result.ToString.ToLower = "true" Then
                            cbDaylightSavings.Checked = True
                        Else
                            cbDaylightSavings.Checked = False
                        End If
                    Else
                        cbDaylightSavings.Checked = False
                    End If
                Else
                    cbDaylightSavings.Checked = False
                End If
            Finally
                connection.Close()
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Makes four DataUpdate calls in a fixed order over one connection. No transaction is opened
    ''' here, so a failure partway leaves the earlier settings already written.
    ''' </summary>
    Private Sub SaveTimeSettings()
        Dim cmd As New SqlCommand
        Dim connection As New SqlConnection(CType(Application.Item("SQLConnectionString"), String))
        Dim offSet As Integer
        With cmd
            .Connection = connection
            .CommandType = System.Data.CommandType.StoredProcedure
            .CommandText = "DataUpdate"

            Try
                .Parameters.Add("@dataType", SqlDbType.VarChar, 50)
                ' @data is text, so the integer offset written later is sent as its text form, for
                ' example -5 as "-5".
                .Parameters.Add("@data", SqlDbType.VarChar, 7000)
                connection.Open()

                '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                '   TimeMode
                '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                .Parameters(0).Value = "TimeMode"
                If rdoAMPM.Checked Then
                    .Parameters(1).Value = "AMPM"
                Else
                    .Parameters(1).Value = "MILITARY"
                End If
                .ExecuteNonQuery()

                '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                '   TimeZone
                '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                .Parameters(0).Value = "TimeZone"
                .Parameters(1).Value = ddlTimeZone.SelectedValue
                .ExecuteNonQuery()

                ' Same mapping as GetOffset; the UTCOffset setting is stored from the standard
                ' zone offset, without the daylight hour.
                Select Case ddlTimeZone.SelectedValue
                    Case "HAST"
                        offSet = -10
                    Case "AKST"
                        offSet = -9
                    Case "PST"
                        offSet = -8
                    Case "MST"
                        offSet = -7
                    Case "CST"
                        offSet = -6
                    Case "EST"
                        offSet = -5
                    Case "AST"
                        offSet = -4
                    Case Else
                        offSet = 0
                End Select

                '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                '   UTCOffset
                '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                .Parameters(0).Value = "UTCOffset"
                .Parameters(1).Value = offSet
                .ExecuteNonQuery()

                '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                '   UseDaylightSavings
                '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                .Parameters(0).Value = "UseDaylightSavings"
                ' Stored as the strings "True"/"False", which GetTimeSettings reads back
                ' case-insensitively.
                .Parameters(1).Value = IIf(cbDaylightSavings.Checked, "True", "False")
                .ExecuteNonQuery()
            Finally
                connection.Close()
            End Try
        End With
    End Sub

    ''' <summary>
    ''' The label was already set in Page_Load before this handler runs, but it used the posted
    ''' dropdown value, so it matches what is saved.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        SaveTimeSettings()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

    End Sub
End Class
