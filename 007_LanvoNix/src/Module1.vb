''' <summary>
''' Takes an optional settings path and auto-run flag from the command line, hands them to the main
''' form, and shows that form modally.
''' </summary>
Module Module1

	''' <summary>
	''' Point d'entrée principal de l'application.
	''' </summary>
	<STAThread()> Public Sub Main(ByVal args() As String)
		Dim sPath As String = ""
		Dim bAutoRun As Boolean = False

		If args.Length > 0 Then
			sPath = args(0)

			' Auto-run turns on only with exactly two arguments and a second one of "1"; three or
			' more arguments leave it off.
			If args.Length = 2 Then
				bAutoRun = IIf(args(1) = "1", True, False)
			End If
		Else
			' With no arguments, the path falls back to the application folder, with a trailing
			' backslash added.
			sPath = Application.StartupPath & "\"
		End If

		Dim objForm As frmMain = New frmMain
		objForm.ConfigPath = sPath
		objForm.AutoRun = bAutoRun
		objForm.ShowDialog()

	End Sub

End Module
