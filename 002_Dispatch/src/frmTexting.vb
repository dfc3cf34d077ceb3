' Sends a short text message to a dispatched officer by email through an SMTP relay. On load it
' builds a combo of officers from every group in GlobalSettings.SelectedGroupList, dropping rows
' whose display text is already listed. Send reads the sender address, relay server and login from
' a settings procedure, mails the typed message to the selected officer's address, then resets the
' form. A timer shows "Successfull" on the button briefly and then restores its caption.
Imports System.Net.Mail
Imports System.Net
Public Class frmTexting
#Region "Private Parameters"
    Private mMailServer As String
    Private mTo As String
    Private mFrom As String
    Private mMsg As String
    Private mSubject As String
#End Region
#Region "Form Level Events"
    Private Sub frmTexting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Refresh_Theme()
        Load_Officer_List()
        tmrSuccess.Enabled = False
        ' Starts with no officer selected, so Send does nothing until the user picks one.
        cbOfficerList.SelectedIndex = -1
    End Sub
    Private Sub btnDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDone.Click
        Me.Close()
    End Sub
    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click
        ' SelectedValue is Nothing when nothing is chosen or when no group returned any officers
        ' and the combo has no data source.
        If cbOfficerList.SelectedValue Is Nothing Then Exit Sub
        Send_Text()
        ' These steps run only if Send_Text returns; an exception from sending skips the success
        ' caption and keeps the message.
        tmrSuccess.Enabled = True
        btnSend.Text = "Successfull"
        tbMessage.Clear()
        cbOfficerList.SelectedIndex = -1
    End Sub
    Private Sub tmrSuccess_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrSuccess.Tick
        tmrSuccess.Enabled = False
        btnSend.Text = "Send Message"
    End Sub
#End Region

#Region "Functions / Subs"
    Private Sub Refresh_Theme()
        Me.BackColor = UserSettings.Call_Background_Color
        cbOfficerList.BackColor = UserSettings.Call_Control_Background_Color
        cbOfficerList.ForeColor = UserSettings.Call_Control_Font_Color
        tbMessage.BackColor = UserSettings.Call_Control_Background_Color
        tbMessage.ForeColor = UserSettings.Call_Control_Font_Color
    End Sub
    Private Sub Load_Officer_List()
        Dim x As Integer = Nothing
        Dim mainData As DataTable = Nothing
        Dim parameters As ArrayList = Nothing

        ' One list is reused: it is cleared at the end of each pass, so each call carries only the
        ' current group's @Group_Id.
        parameters = New ArrayList
        For x = 0 To GlobalSettings.SelectedGroupList.Rows.Count - 1
            parameters.Add(New Object() {"@Group_Id", SqlDbType.Int, 4, GlobalSettings.SelectedGroupList.Rows(x).Item(0)})
            Dim data As DataTable = Data_Fetcher.Get_Data("Dispatch_Mobile_DispatchedOfficer_GetAll", parameters)
            If data.Rows.Count > 0 Then
                If mainData Is Nothing Then
                    ' The first group's non-empty result is copied, giving mainData the schema
                    ' that ImportRow needs for later rows.
                    mainData = data.Copy
                Else
                    For Each dRow As DataRow In data.Rows
                        Dim currDisplay As String = dRow("Texting_Display").ToString
                        ' Doubles single quotes for the DataTable.Select filter, e.g. O'Neil
                        ' becomes Texting_Display='O''Neil'.
                        Dim sel As String = "Texting_Display='" & currDisplay.Replace("'", "''") & "'"
                        Dim returnedRows() As DataRow = mainData.Select(sel)
                        ' Keeps only the first row for each display text, so an officer returned
                        ' by several groups appears once.
                        If returnedRows.Length = 0 Then
                            mainData.ImportRow(dRow)
                        End If
                    Next
                End If
                data.Clear()
            End If
            parameters.Clear()
        Next
        ' If every group returned no rows, mainData is still Nothing and the combo is left
        ' unbound.
        cbOfficerList.DataSource = mainData
        cbOfficerList.DisplayMember = "Texting_Display"
        cbOfficerList.ValueMember = "Texting_Address"
    End Sub
    Private Sub Send_Text()
        Dim data As DataTable = Nothing
        Dim parameters As New ArrayList
        Dim msgMail As MailMessage
        Dim client As SmtpClient

        parameters.Clear()
        data = Data_Fetcher.Get_Data("Dispatch_Mobile_Settings_Get", parameters)
        mTo = cbOfficerList.SelectedValue.ToString
        ' Sender, relay server and login all come from the first settings row; an empty result
        ' would fail here.
        mFrom = data.Rows(0)("MobileEmail").ToString
        mSubject = "Dispatch Message"
        mMailServer = data.Rows(0)("RelayServer").ToString
        mMsg = tbMessage.Text
        msgMail = New MailMessage(mFrom, mTo, mSubject, mMsg)
        ' Using disposes both the message and the SMTP client after sending, including when Send
        ' throws.
        Using msgMail
            client = New Net.Mail.SmtpClient(mMailServer)
            Using client
                client.DeliveryMethod = SmtpDeliveryMethod.Network
                client.UseDefaultCredentials = False
                client.Credentials = New System.Net.NetworkCredential(data.Rows(0)("UserName").ToString, data.Rows(0)("Password").ToString)
                client.Send(msgMail)
            End Using
        End Using

    End Sub

#End Region

End Class
