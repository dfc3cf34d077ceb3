''' <summary>
''' Collects a title and a note for a search and hands them back to the code that opened the form.
''' On load the labels and text boxes take their colours from UserSettings. Save copies both text
''' boxes into Search_Name and Search_Note and sets DialogResult to OK. If the form was opened with
''' ShowDialog, that closes it, so the caller should read the two properties only after an OK
''' result. Cancel leaves the properties as they were before the form opened.
''' </summary>
Public Class frmSaveSearch

#Region " Code Scope Declarations"
   Private _Search_Name As String
   Private _Search_Note As String
#End Region

#Region " Class Properties "
   Public Property Search_Name() As String
      Get
         Return _Search_Name
      End Get
      Set(ByVal value As String)
         _Search_Name = value
      End Set
   End Property

   Public Property Search_Note() As String
      Get
         Return _Search_Note
      End Get
      Set(ByVal value As String)
         _Search_Note = value
      End Set
   End Property
#End Region

#Region " Form Load / Refresh Theme "
   Private Sub frmSaveSearch_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
      Refresh_Theme()
   End Sub

   Private Sub Refresh_Theme()
      Me.BackColor = UserSettings.Call_Background_Color
      Me.Label1.BackColor = UserSettings.Call_Background_Color
      Me.Label1.ForeColor = UserSettings.Call_Font_Color
      Me.Label2.BackColor = UserSettings.Call_Background_Color
      Me.Label2.ForeColor = UserSettings.Call_Font_Color
      Me.tbTitle.BackColor = UserSettings.Call_Control_Background_Color
      Me.tbTitle.ForeColor = UserSettings.Call_Control_Font_Color
      Me.tbNote.BackColor = UserSettings.Call_Control_Background_Color
      Me.tbNote.ForeColor = UserSettings.Call_Control_Font_Color
   End Sub
#End Region

   Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
      ' Values are copied only here, so text typed and then cancelled never reaches the
      ' properties; an empty title is accepted as is.
      _Search_Name = Me.tbTitle.Text
      _Search_Note = Me.tbNote.Text
      ' On a form shown with ShowDialog, setting DialogResult closes it, so no Close call is
      ' needed here.
      Me.DialogResult = Windows.Forms.DialogResult.OK
   End Sub

   Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
      ' Close is called explicitly as well, so the form also closes if it was shown without
      ' ShowDialog.
      Me.DialogResult = Windows.Forms.DialogResult.Cancel
      Me.Close()
   End Sub


End Class
