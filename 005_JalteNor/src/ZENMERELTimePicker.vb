' Renders a time entry built from child controls: in 12-hour mode an hour box, a colon label, a
' minute box, a spacer label and an AM/PM box, and in military mode one four-character box, each
' followed by a custom validator. The combined value lives in view state as Text. On postback each
' box's TextChanged rebuilds Text and raises TimeBoxChanged, and OnPreRender writes Text back into
' the boxes, wires client-side handlers and sizes the boxes. IsMilitaryTime decides which children
' CreateChildControls builds, and OnPreRender and RenderChildren read it again to choose which
' children to touch, so it must not change once the children exist.
Imports System.ComponentModel
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls

Public Class ZENMERELTimePicker
    Inherits WebControl
    Implements INamingContainer
    Private _isMilitaryTime As Boolean = False
    Private _isrequired As Boolean = False
    Private _isreadonly As Boolean = False
    Private _customlabel As String
    Private _timeSource As String

    ''' <summary>
    ''' Default width of 100 px, which adjustcontrolwidth splits into box widths (27, 27 and 32 px
    ''' in 12-hour mode).
    ''' </summary>
    Public Sub New()
        Me.Width = Unit.Pixel(100)
    End Sub

    Private WithEvents mytimevalidator As System.Web.UI.WebControls.RequiredFieldValidator

    ''' <summary>
    ''' Created in CreateChildControls in both modes; OnPreRender enables it only when the control
    ''' is editable and sets its tooltip.
    ''' </summary>
    Private WithEvents mytimecustomvalidator As System.Web.UI.WebControls.CustomValidator

#Region " fields "

    ''' <summary>
    ''' In military mode this is the only input box and holds the whole HHMM value. Assigning these
    ''' WithEvents fields in CreateChildControls is what attaches timebox_textchanged through its
    ''' Handles clause.
    ''' </summary>
    Protected WithEvents TimeBoxHour As TextBox

    Protected WithEvents myHourMinSeperator As System.Web.UI.WebControls.Label

    Protected WithEvents TimeBoxMin As TextBox

    Protected WithEvents myMinAMPMSeperator As System.Web.UI.WebControls.Label

    Protected WithEvents TimeBoxAMPM As TextBox

#End Region

#Region " Events "

    ''' <summary>
    ''' Raised by timebox_textchanged after Text is rebuilt; since that handler serves all three
    ''' boxes, a postback in which two or three boxes changed raises it once per changed box.
    ''' </summary>
    Public Event TimeBoxChanged(ByVal sender As Object, ByVal e As EventArgs)

#End Region

#Region " properties "
    ''' <summary>
    ''' Combined value of the boxes, kept in view state under "TimeValue" and empty until set. In
    ''' 12-hour mode it is hour:minute:00 plus the AM/PM text, or empty if that failed to parse; in
    ''' military mode it is the raw box text.
    ''' </summary>
    Public Property Text() As String
        Get

            If Not (Me.ViewState("TimeValue") Is Nothing) Then
                Return CStr(Me.ViewState("TimeValue"))
            Else
                Return String.Empty
            End If
        End Get

        Set(ByVal Value As String)
            Me.ViewState.Add("TimeValue", Value)
        End Set

    End Property

    ''' <summary>
    ''' Tooltip text for the validator; OnPreRender reads the "customerror" view state key directly,
    ''' so the field fallback here only matters to callers of this getter.
    ''' </summary>
    Public Property CustomLabel() As String
        Get
            If Not (Me.ViewState("customerror") Is Nothing) Then
                Return CStr(Me.ViewState("customerror"))
            Else
                Return _customlabel
            End If
        End Get

        Set(ByVal Value As String)
            _customlabel = Value
            Me.ViewState.Add("customerror", Value)
        End Set

    End Property

    ''' <summary>
    ''' Each setter writes both the field and view state, and the getter prefers view state. After a
    ''' postback the property keeps its value, but the field holds only what was set during the
    ''' current request. OnPreRender copies IsReadOnly and TimeSource into their fields.
    ''' </summary>
    <DefaultValue(False)> _
    Public Property IsMilitaryTime() As Boolean
        Get
            If Not (Me.ViewState("ismilitarytime") Is Nothing) Then
                Return CBool(Me.ViewState("ismilitarytime"))
            Else
                Return _isMilitaryTime
            End If
        End Get

        Set(ByVal Value As Boolean)
            _isMilitaryTime = Value
            Me.ViewState.Add("ismilitarytime", Value)
        End Set

    End Property

    <DefaultValue(False)> _
Public Property IsRequired() As Boolean
        Get
            If Not (Me.ViewState("isrequired") Is Nothing) Then
                Return CBool(Me.ViewState("isrequired"))
            Else
                Return _isrequired
            End If
        End Get

        Set(ByVal Value As Boolean)
            _isrequired = Value
            Me.ViewState.Add("isrequired", Value)
        End Set

    End Property
    <DefaultValue(False)> _
Public Property IsReadOnly() As Boolean
        Get
            If Not (Me.ViewState("isreadonly") Is Nothing) Then
                Return CBool(Me.ViewState("isreadonly"))
            Else
                Return _isreadonly
            End If
        End Get

        Set(ByVal Value As Boolean)
            _isreadonly = Value
            Me.ViewState.Add("isreadonly", Value)
        End Set

    End Property

    ''' <summary>
    ''' Either "[currenttime]" in any case, to fill the empty hour box with the client's current
    ''' time on focus, or an ID prefix of another picker whose boxes, named prefix +
    ''' "_TimeBox_TimeBoxHour" and so on, are copied into this one on focus.
    ''' </summary>
    <DefaultValue("")> _
    Public Property TimeSource() As String
        Get
            If Not (Me.ViewState("timesource") Is Nothing) Then
                Return CStr(Me.ViewState("timesource"))
            Else
                Return _timeSource
            End If
        End Get

        Set(ByVal Value As String)
            _timeSource = Value
            Me.ViewState.Add("timesource", Value)
        End Set

    End Property

#End Region

    Protected Overrides Sub CreateChildControls()
        ' 12-hour mode builds five children in display order. The fixed IDs give the boxes the
        ' same names on every request, so posted values and view state map back to them.
        If Not IsMilitaryTime Then


            Me.TimeBoxHour = New TextBox
            TimeBoxHour.ID = "TimeBoxHour"
            TimeBoxHour.CssClass = Me.CssClass
            ' MaxLength 2 for hour, minute and AM/PM; the military box below allows 4 for HHMM.
            TimeBoxHour.MaxLength = 2

            Controls.Add(TimeBoxHour)

            ' seperator
            Me.myHourMinSeperator = New System.Web.UI.WebControls.Label
            Me.myHourMinSeperator.ID = "HrMnSeperator"

            Me.Controls.Add(myHourMinSeperator)


            Me.TimeBoxMin = New TextBox
            TimeBoxMin.ID = "TimeBoxMin"
            TimeBoxMin.CssClass = Me.CssClass
            TimeBoxMin.MaxLength = 2

            Controls.Add(TimeBoxMin)

            ' seperator

            Me.myMinAMPMSeperator = New System.Web.UI.WebControls.Label
            Me.myMinAMPMSeperator.ID = "MinAMPMSeperator"

            Me.Controls.Add(Me.myMinAMPMSeperator)


            Me.TimeBoxAMPM = New TextBox
            TimeBoxAMPM.ID = "TimeBoxAMPM"
            TimeBoxAMPM.CssClass = Me.CssClass
            TimeBoxAMPM.MaxLength = 2
            Controls.Add(TimeBoxAMPM)
        Else

            Me.TimeBoxHour = New TextBox
            TimeBoxHour.ID = "TimeBoxHour"
            TimeBoxHour.CssClass = Me.CssClass
            TimeBoxHour.MaxLength = 4

            Controls.Add(TimeBoxHour)

        End If

        ' Created in both modes; the client function named below is supplied by the page script,
        ' which OnPreRender registers as Controlscript.js.
        mytimecustomvalidator = New System.Web.UI.WebControls.CustomValidator()

        mytimecustomvalidator.EnableClientScript = True
        mytimecustomvalidator.Text = ""
        mytimecustomvalidator.CssClass = "error1"
        mytimecustomvalidator.Display = ValidatorDisplay.Dynamic

        If Not IsMilitaryTime Then
            mytimecustomvalidator.ClientValidationFunction = "ValidateZENMERELTimePicker"
        Else
            mytimecustomvalidator.ClientValidationFunction = "ValidateZENMERELTimePickerMilitary"
        End If

        ' With no ControlToValidate the validator is tied to no single box, and its client
        ' function runs on every validation pass, even when all boxes are empty.
        mytimecustomvalidator.ControlToValidate = ""

        Controls.Add(mytimecustomvalidator)

    End Sub


    ''' <summary>
    ''' Handles TextChanged of all three boxes. Example: "7", "05" and "PM" give "7:05:00 PM", which
    ''' is checked by parsing it with today's short date in front under the current culture; a
    ''' result that fails, such as hour "25", clears Text. Military mode copies the box text
    ''' unchecked.
    ''' </summary>
    Private Sub timebox_textchanged(ByVal sender As Object, ByVal e As EventArgs) Handles TimeBoxAMPM.TextChanged, TimeBoxHour.TextChanged, TimeBoxMin.TextChanged
        If Not IsMilitaryTime Then
            Dim parsed As Date
            Me.Text = TimeBoxHour.Text + ":" + TimeBoxMin.Text + ":00 " + TimeBoxAMPM.Text
            If Not Date.TryParse(DateTime.Now.ToShortDateString + " " + Me.Text, parsed) Then Me.Text = String.Empty
        Else
            Me.Text = TimeBoxHour.Text
        End If
        RaiseEvent TimeBoxChanged(sender, e)
    End Sub

    ' value: 0 - hour, 1 - min, 2 - ampm
    Private Function parsehiddenvalue(ByVal value As Integer) As String
        ' Text must be empty or parse with today's date in front, otherwise Date.Parse throws.
        ' Example: "7:05:00 PM" parses to hour 19, giving "7", "05" and "PM" for 0, 1 and 2; hour
        ' 0 gives "12" and "AM", and hour 12 stays "12" with "PM". Any other selector returns an
        ' empty string.
        If Me.Text = String.Empty Then Return String.Empty
        Dim t As Date = Date.Parse(DateTime.Now.ToShortDateString + " " + Me.Text)

        Select Case value
            Case 0 ' hour
                Dim t1 As Integer = t.Hour

                Select Case t1
                    Case 0
                        Return "12"
                    Case Is > 12
                        t1 = t1 - 12
                        Return t1.ToString()
                    Case Else
                        Return t1.ToString()
                End Select
            Case 1 ' min
                Return String.Format("{0:D2}", t.Minute)
            Case 2 ' ampm
                Dim t1 As Integer = t.Hour

                Select Case t1
                    Case Is < 12
                        Return "AM"
                    Case Else
                        Return "PM"
                End Select
        End Select
        Return ""

    End Function

    Protected Overrides Sub OnPreRender(ByVal e As EventArgs)
        Dim setvaluescript As String
        ' Refreshes the fields from the properties so a value kept in view state from an earlier
        ' request is used below instead of the field default.
        _isreadonly = IsReadOnly
        _timeSource = TimeSource
        If Not IsMilitaryTime Then

            ' Attributes are cleared and rebuilt on every render, so handlers added on an earlier
            ' pass or for a former read-only state neither pile up nor linger. Clearing also
            ' empties the inline style, which is why the border rule is added again below.
            TimeBoxHour.Attributes.Clear()
            TimeBoxMin.Attributes.Clear()
            TimeBoxAMPM.Attributes.Clear()
            myHourMinSeperator.Style.Clear()

            TimeBoxHour.CssClass = CssClass
            TimeBoxMin.CssClass = CssClass
            TimeBoxAMPM.CssClass = CssClass

            TimeBoxHour.Style.Add("border", "none")
            TimeBoxMin.Style.Add("border", "none")
            TimeBoxAMPM.Style.Add("border", "none")

            TimeBoxHour.ReadOnly = _isreadonly

            TimeBoxMin.ReadOnly = _isreadonly
            TimeBoxAMPM.ReadOnly = _isreadonly


            If Not _isreadonly Then

                TimeBoxHour.ToolTip = "HH"
                TimeBoxMin.ToolTip = "MM"
                TimeBoxAMPM.ToolTip = "AM/PM"

                ' When TimeSource is empty, setvaluescript stays Nothing, which VB string
                ' concatenation treats as empty, so the hour box's focus handler is then only
                ' TimeBoxtas(event).
                If (Not _timeSource Is Nothing AndAlso _timeSource.Length > 0) Then
                    If _timeSource.ToLower = "[currenttime]" Then
                        If Not _isMilitaryTime Then
                            setvaluescript = "if ( this.value.length == 0 ) { SetCurrentTimeAMPM('" + Me.ClientID + "'); }"
                        Else
                            setvaluescript = "if ( this.value.length == 0 ) { SetCurrentTimeMil('" + Me.ClientID + "'); }"
                        End If
                    Else
                        setvaluescript = " if (this.value.length == 0) {"
                        ' The copy runs only while this hour box is empty, so a value already
                        ' typed is not overwritten; the AM/PM box is copied only outside military
                        ' mode.
                        setvaluescript += " document.getElementById('" + TimeBoxHour.ClientID + "').value = document.getElementById('" + _timeSource + "_TimeBox_TimeBoxHour').value;"
                        setvaluescript += " document.getElementById('" + TimeBoxMin.ClientID + "').value = document.getElementById('" + _timeSource + "_TimeBox_TimeBoxMin').value;"
                        If Not _isMilitaryTime Then
                            setvaluescript += " document.getElementById('" + TimeBoxAMPM.ClientID + "').value = document.getElementById('" + _timeSource + "_TimeBox_TimeBoxAMPM').value;"
                        End If
                        setvaluescript += "}"
                    End If

                End If


                TimeBoxHour.Attributes.Add("onFocus", setvaluescript + " TimeBoxtas(event);")
                TimeBoxMin.Attributes.Add("onfocus", "TimeBoxtas(event);")
                TimeBoxAMPM.Attributes.Add("onfocus", "TimeBoxtas(event);")
                ' All three keydown handlers pass the hour box's client ID, so the script gets the
                ' same ID whichever box has focus.
                TimeBoxHour.Attributes.Add("onkeydown", "return TimeBoxesKeyDown('" + TimeBoxHour.ClientID + "',event);")
                TimeBoxMin.Attributes.Add("onkeydown", "return TimeBoxesKeyDown('" + TimeBoxHour.ClientID + "',event);")
                TimeBoxAMPM.Attributes.Add("onkeydown", "return TimeBoxesKeyDown('" + TimeBoxHour.ClientID + "',event);")

                TimeBoxMin.Attributes.Add("onkeypress", "return TimeBoxMinta('" + TimeBoxMin.ClientID + "',event);")
                TimeBoxAMPM.Attributes.Add("onkeypress", "return TimeBoxAMPMta('" + TimeBoxAMPM.ClientID + "',event);")
                TimeBoxHour.Attributes.Add("onkeypress", "return TimeBoxHourta('" + TimeBoxHour.ClientID + "',event);")

            End If


            ' Boxes are refilled from Text on every render, read-only included, so the shown parts
            ' match the stored value; an empty Text blanks all three.
            TimeBoxHour.Text = parsehiddenvalue(0)
            TimeBoxMin.Text = parsehiddenvalue(1)
            TimeBoxAMPM.Text = parsehiddenvalue(2)

            ' RegisterClientScriptBlock keeps one block per type and key, so several pickers on
            ' one page emit the script tag once. In 12-hour mode it is registered even when
            ' read-only.
            If Not Page.ClientScript.IsClientScriptBlockRegistered("JalteNor") Then
                Me.Parent.Page.ClientScript.RegisterClientScriptBlock(GetType(String), "JalteNor", "<script language=javascript src=Controlscript.js ></script>")
            End If


            ' The spacer holds a single blank; the colon label below is bold only when the control
            ' is editable.
            myMinAMPMSeperator.Text = " "
            myMinAMPMSeperator.CssClass = "DateBoxSeperator"
            myMinAMPMSeperator.Style.Add("width", "5px")
            myMinAMPMSeperator.Style.Add("border", "none")


            myHourMinSeperator.Style.Add("width", "8px")
            myHourMinSeperator.Style.Add("border", "none")
            myHourMinSeperator.Text = ":"
            myHourMinSeperator.CssClass = "DateBoxSeperator"
            If Not _isreadonly Then
                myHourMinSeperator.Style.Add("font-weight", "bold")
            End If
            myHourMinSeperator.Style.Add("text-align", "center")

        Else
            ' The single military box gets the same clear-and-rebuild treatment, with blockEnter
            ' on keydown, and shows Text as stored without splitting it.
            TimeBoxHour.Attributes.Clear()

            TimeBoxHour.CssClass = CssClass

            TimeBoxHour.ReadOnly = _isreadonly
            If Not _isreadonly Then
                TimeBoxHour.ToolTip = "HHMM"
                TimeBoxHour.Attributes.Add("onkeydown", "return blockEnter(event);")
                TimeBoxHour.Attributes.Add("onfocus", "TimeBoxtas(event);")
                TimeBoxHour.Attributes.Add("onkeypress", "return TimeBoxHourtaMil('" + TimeBoxHour.ClientID + "',event);")

                If Not Page.ClientScript.IsClientScriptBlockRegistered("JalteNor") Then
                    Me.Parent.Page.ClientScript.RegisterClientScriptBlock(GetType(String), "JalteNor", "<script language=javascript src=Controlscript.js ></script>")
                End If
            End If
            TimeBoxHour.Text = Me.Text

        End If
        ' Read-only controls get a disabled validator so they take no part in page validation;
        ' otherwise its tooltip is the custom label or a default message.
        If Not _isreadonly Then


            If Not (Me.ViewState("customerror") Is Nothing) Then
                mytimecustomvalidator.ToolTip = CStr(Me.ViewState("customerror"))
            Else

                mytimecustomvalidator.ToolTip = "A valid time is required"

            End If

            mytimecustomvalidator.Enabled = True
        Else
            mytimecustomvalidator.Enabled = False
        End If

        adjustcontrolwidth()

    End Sub

    ''' <summary>
    ''' The control's own outer tag is never written, only its children, so its CssClass reaches the
    ''' page through the boxes set in OnPreRender and its Width through adjustcontrolwidth.
    ''' </summary>
    Protected Overrides Sub Render(ByVal output As HtmlTextWriter)
        EnsureChildControls()
        RenderChildren(output)
    End Sub

    Private Sub adjustcontrolwidth()
        If Not IsMilitaryTime Then
            ' Width.Value is taken as pixels whatever its unit type. For the default 100 px:
            ' CInt(100 * 0.267) = CInt(26.7) = 27, so hour and minute get 27 px and AM/PM 32 px (a
            ' Unit built from a number is in pixels); with the 8 px and 5 px labels that adds up
            ' to 99 px.
            Dim hrmnwidth As Unit = Unit.Pixel(CInt(Convert.ToInt32(Me.Width.Value - 0) * 0.267))

            TimeBoxAMPM.Width = New Unit(hrmnwidth.Value + 5)
            TimeBoxHour.Width = hrmnwidth
            TimeBoxMin.Width = hrmnwidth
        Else
            TimeBoxHour.Width = Me.Width
        End If

    End Sub

    ''' <summary>
    ''' Fixed order in both modes, with the validator last so its output follows the boxes.
    ''' </summary>
    Protected Overrides Sub RenderChildren(ByVal writer As System.Web.UI.HtmlTextWriter)


        If Not IsMilitaryTime Then

            TimeBoxHour.RenderControl(writer)
            myHourMinSeperator.RenderControl(writer)
            TimeBoxMin.RenderControl(writer)
            myMinAMPMSeperator.RenderControl(writer)
            TimeBoxAMPM.RenderControl(writer)
        Else

            TimeBoxHour.RenderControl(writer)
        End If
        mytimecustomvalidator.RenderControl(writer)

    End Sub
End Class
