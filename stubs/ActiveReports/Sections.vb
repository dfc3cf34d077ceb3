' Stand-in for the report sections of DataDynamics.ActiveReports (ActiveReports): Section and its kinds
' ReportHeader, ReportFooter, PageHeader, PageFooter, GroupHeader, GroupFooter and Detail, with their
' control collections and the Format/BeforePrint events that a report run raises.
Imports System.Collections.ObjectModel

Namespace DataDynamics.ActiveReports

    Public Enum SectionType
        ReportHeader = 0
        ReportFooter = 1
        PageHeader = 2
        PageFooter = 3
        GroupHeader = 4
        GroupFooter = 5
        Detail = 6
    End Enum

    Public Enum GroupKeepTogether
        None = 0
        FirstDetail = 1
        All = 2
    End Enum

    Public Enum RepeatStyle
        None = 0
        OnPage = 1
        OnColumn = 2
        All = 3
        OnPageIncludeNoDetail = 4
    End Enum

    Public Enum NewPage
        None = 0
        Before = 1
        After = 2
        BeforeAfter = 3
    End Enum

    Public Class ControlCollection
        Inherits Collection(Of ARControl)

        Private ReadOnly _owner As Section

        Friend Sub New(ByVal owner As Section)
            _owner = owner
        End Sub

        Default Public Overloads ReadOnly Property Item(ByVal name As String) As ARControl
            Get
                For Each c As ARControl In Me
                    If String.Equals(c.Name, name, StringComparison.OrdinalIgnoreCase) Then Return c
                Next
                Return Nothing
            End Get
        End Property

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As ARControl)
            item.Parent = _owner
            MyBase.InsertItem(index, item)
        End Sub
    End Class

    Public MustInherit Class Section
        Private ReadOnly _controls As ControlCollection

        ''' <summary>
        ''' Only Format and BeforePrint are declared here, while ActiveReports sections also have an
        ''' AfterPrint event, which this stub lacks.
        ''' </summary>
        Public Event Format As EventHandler
        Public Event BeforePrint As EventHandler

        Protected Sub New()
            _controls = New ControlCollection(Me)
        End Sub

        Public Property Name() As String = ""
        Public Property Visible() As Boolean = True
        Public Property Height() As Single
        Public Property BackColor() As Color
        Public Property KeepTogether() As Boolean

        Public ReadOnly Property Controls() As ControlCollection
            Get
                Return _controls
            End Get
        End Property

        Public MustOverride ReadOnly Property Type() As SectionType

        Friend Sub OnFormat()
            RaiseEvent Format(Me, EventArgs.Empty)
        End Sub

        Friend Sub OnBeforePrint()
            RaiseEvent BeforePrint(Me, EventArgs.Empty)
        End Sub
    End Class

    Public Class ReportHeader
        Inherits Section
        Public Overrides ReadOnly Property Type() As SectionType
            Get
                Return SectionType.ReportHeader
            End Get
        End Property
    End Class

    Public Class ReportFooter
        Inherits Section
        Public Overrides ReadOnly Property Type() As SectionType
            Get
                Return SectionType.ReportFooter
            End Get
        End Property
    End Class

    Public Class PageHeader
        Inherits Section
        Public Overrides ReadOnly Property Type() As SectionType
            Get
                Return SectionType.PageHeader
            End Get
        End Property
    End Class

    Public Class PageFooter
        Inherits Section
        Public Overrides ReadOnly Property Type() As SectionType
            Get
                Return SectionType.PageFooter
            End Get
        End Property
    End Class

    ''' <summary>Starts a new group whenever the value of DataField changes from one row to the next.</summary>
    Public Class GroupHeader
        Inherits Section
        Public Property DataField() As String = ""
        Public Overrides ReadOnly Property Type() As SectionType
            Get
                Return SectionType.GroupHeader
            End Get
        End Property
    End Class

    Public Class GroupFooter
        Inherits Section
        Public Overrides ReadOnly Property Type() As SectionType
            Get
                Return SectionType.GroupFooter
            End Get
        End Property
    End Class

    Public Class Detail
        Inherits Section
        Public Overrides ReadOnly Property Type() As SectionType
            Get
                Return SectionType.Detail
            End Get
        End Property
    End Class

    Public Class SectionCollection
        Inherits Collection(Of Section)

        Default Public Overloads ReadOnly Property Item(ByVal name As String) As Section
            Get
                For Each s As Section In Me
                    If String.Equals(s.Name, name, StringComparison.OrdinalIgnoreCase) Then Return s
                Next
                Return Nothing
            End Get
        End Property
    End Class

End Namespace
