' Stand-in for Microsoft.Reporting.WinForms.ReportViewer (the WinForms ReportViewer). It does no layout:
' RefreshReport renders the local report as text (title, parameter values, the rows of each data
' source, and the rows its SubreportProcessing handlers hand in) and shows it in a read-only TextBox.
Imports System.Windows.Forms

Namespace Microsoft.Reporting.WinForms

    Public Enum PageCountMode
        Estimate = 0
        Actual = 1
    End Enum

    Public Class ReportViewer
        Inherits UserControl

        Private ReadOnly _localReport As New LocalReport
        Private ReadOnly _output As New TextBox

        Public Sub New()
            _output.Multiline = True
            _output.ReadOnly = True
            _output.ScrollBars = ScrollBars.Both
            _output.WordWrap = False
            _output.Dock = DockStyle.Fill
            _output.Font = New System.Drawing.Font(System.Drawing.FontFamily.GenericMonospace, 9)
            Controls.Add(_output)
        End Sub

        Public ReadOnly Property LocalReport() As LocalReport
            Get
                Return _localReport
            End Get
        End Property

        Public Property PageCountMode() As PageCountMode = PageCountMode.Estimate

        ''' <summary>Renders the report. As in the real viewer, processing runs after the caller returns
        ''' (handlers added right after this call still take part) once the control has a window;
        ''' without one it runs at once.</summary>
        Public Sub RefreshReport()
            If IsHandleCreated Then
                BeginInvoke(New MethodInvoker(AddressOf ShowReport))
            Else
                ShowReport()
            End If
        End Sub

        Private Sub ShowReport()
            _output.Text = _localReport.BuildContent().ToText()
        End Sub
    End Class

End Namespace
