''' <summary>
''' Reads a config path and autorun flag from the command line, defaulting to the startup folder,
''' then shows the main form modally.
''' </summary>
Module Module1

    <STAThread()>
    Sub Main(ByVal args As String())

        'Check for application path
        Dim path As String = ""
        Dim autorun As Boolean = False
        If (args.Length > 0) Then
            path = args(0)
            If args.Length = 2 Then
                ' Autorun is on only with exactly two arguments and the second exactly "1".
                autorun = IIf(args(1) = "1", True, False)
            End If
        Else
            path = System.Windows.Forms.Application.StartupPath & "\"
        End If

        Dim oZENMERELRex As New frmMain()
        oZENMERELRex.ConfigPath = path
        oZENMERELRex.AutoRun = autorun
        ' Blocks until the form closes, which ends the program.
        oZENMERELRex.ShowDialog()
    End Sub

End Module
