' Renders a numbered pager as a DataList of link buttons. The pager shows one window of
' PageButtonCount pages, with ".." and "..." links to step between windows and optional First/Last
' links. The host sets PageCount and calls BindPager. GetPageList builds the labels into
' objPageList, and ItemDataBound reads that list back by item index. A click runs ItemCommand,
' which moves the zero-based CurrentPageIndex, rebuilds and rebinds the list, then raises OnClick
' so the host can load that page. PageCount is kept only in a field, so the host must set it on
' every request before BindPager or before a click is handled.
Imports SharedFunctions
Imports System.Web.UI.WebControls

Partial Class PagerControl
    Inherits System.Web.UI.UserControl

#Region "Declarations"
    ''' <summary>
    ''' Each label is also the command argument for its link. ItemCommand and ItemDataBound match on
    ''' these exact strings, so changing a value changes both what is shown and what is matched.
    ''' Page numbers never collide with these labels.
    ''' </summary>
    Private Const C_PREV As String = ".."
    Private Const C_NEXT As String = "..."
    Private Const C_LAST As String = "Last"
    Private Const C_FIRST As String = "First"
    Private Const C_PAGE_BUTTON_COUNT As Integer = 10

    Private Const C_FIRST_TOOLTIP As String = "View First Page"
    Private Const C_LAST_TOOLTIP As String = "View Last Page"

    Private color_Selected_color As System.Drawing.Color = Drawing.Color.CadetBlue

    ''' <summary>
    ''' Holds the labels from the last GetPageList call. ItemDataBound indexes into it, so it must
    ''' be assigned before every DataBind.
    ''' </summary>
    Private objPageList As System.Collections.ArrayList = Nothing
    ''' <summary>
    ''' Not stored in ViewState, so it is 0 again on each postback until the host sets it.
    ''' </summary>
    Private m_iPageCount As Integer = 0
#End Region

#Region "Event Handler Declarations"

    Event OnClick As System.EventHandler

#End Region

#Region "Properties"
    Public WriteOnly Property CurrentPageIndexColor() As System.Drawing.Color
        Set(ByVal Value As System.Drawing.Color)
            color_Selected_color = Value
        End Set
    End Property

    ''' <summary>
    ''' Zero-based index; link labels are one-based page numbers. Reads as 0 until a value is
    ''' stored.
    ''' </summary>
    Public Property CurrentPageIndex() As Integer
        Get
            If Me.ViewState("CurrentPageIndex") IsNot Nothing Then

                Return Convert.ToInt32(ViewState("CurrentPageIndex"))
            Else
                Return 0
            End If
        End Get

        Set(ByVal Value As Integer)

            Me.ViewState("CurrentPageIndex") = Value
        End Set
    End Property

    Public Property PageCount() As Integer
        Get

            Return m_iPageCount

        End Get
        Set(ByVal Value As Integer)

            m_iPageCount = Value

        End Set
    End Property

    ''' <summary>
    ''' Reads as 10 when unset. BindPager replaces 0 with PageCount before GetPageList divides by
    ''' it.
    ''' </summary>
    Public Property PageButtonCount() As Integer
        Get
            If Me.ViewState("PageButtonCount") IsNot Nothing Then
                Return Convert.ToInt32(Me.ViewState("PageButtonCount"))
            Else
                Return C_PAGE_BUTTON_COUNT
            End If
        End Get
        Set(ByVal Value As Integer)
            Me.ViewState("PageButtonCount") = Value
        End Set
    End Property

    ''' <summary>
    ''' False unless ViewState holds True.
    ''' </summary>
    Public Property FirstLast() As Boolean
        Get
            If Me.ViewState("FirstLast") IsNot Nothing AndAlso CType(Me.ViewState("FirstLast"), Boolean) Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal Value As Boolean)
            Me.ViewState("FirstLast") = Value
        End Set
    End Property
#End Region

#Region "Page_Load"
    Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'This is an User Control, Hence do not write any code here
        'Write code in BindPager

    End Sub

#End Region

#Region "GetPageList"
    ''' <summary>
    ''' Window n covers pages (n-1)*PageButtonCount+1 to n*PageButtonCount, capped at PageCount.
    ''' Example with PageButtonCount 5 and PageCount 14: page 8 gives Ceiling(8/5)=2, so pages 6-10
    ''' with ".." and "..."; page 13 gives 11-14 with only ".."; page 3 gives 1-5 with only "...".
    ''' The final order is First, .., numbers, ..., Last.
    ''' </summary>
    Private Function GetPageList() As System.Collections.ArrayList
        Dim iStartLoopIndex As Integer = 1
        Dim iEndLoopindex As Integer = 1

        Dim arrlstPageList As New System.Collections.ArrayList

        If CurrentPageIndex + 1 <= PageButtonCount Then 'Displays Page Numbers 1........PageButtonCount i.e. 5
            iStartLoopIndex = 1
            If PageCount >= PageButtonCount Then
                iEndLoopindex = PageButtonCount
            Else
                iEndLoopindex = PageCount
            End If
        ElseIf Convert.ToInt32(Math.Ceiling(Convert.ToDouble(CurrentPageIndex + 1) / PageButtonCount)) * PageButtonCount >= PageCount Then
            'For paging 6...10, For paging 11... 14
            iStartLoopIndex = Convert.ToInt32(Math.Ceiling(Convert.ToDouble(CurrentPageIndex + 1) _
                                    / PageButtonCount) - 1) * PageButtonCount + 1
            iEndLoopindex = PageCount
        Else
            iStartLoopIndex = Convert.ToInt32(Math.Ceiling(Convert.ToDouble(CurrentPageIndex + 1) _
                                   / PageButtonCount) - 1) * PageButtonCount + 1
            iEndLoopindex = Convert.ToInt32(Math.Ceiling(Convert.ToDouble(CurrentPageIndex + 1) / PageButtonCount)) * PageButtonCount
        End If

        For i As Integer = iStartLoopIndex To iEndLoopindex
            arrlstPageList.Add(i)
        Next

        If FirstLast Then
            arrlstPageList.Insert(0, C_FIRST)
        End If

        ' The first window has no previous link. It gets a next link only when the pages span more
        ' than one window.
        If iStartLoopIndex <= PageButtonCount Then 'Hide previous
            If PageCount > PageButtonCount Then
                arrlstPageList.Add(C_NEXT)
            End If
        ElseIf Convert.ToInt32(Math.Ceiling(Convert.ToDouble(CurrentPageIndex + 1) / PageButtonCount)) * PageButtonCount >= PageCount Then 'Hide Next
            ' Insert at 1 rather than 0 keeps ".." after "First" when that link is present.
            If PageCount > PageButtonCount Then
                If FirstLast Then
                    arrlstPageList.Insert(1, C_PREV)
                Else
                    arrlstPageList.Insert(0, C_PREV)
                End If

            End If
        Else 'Show Previous next

            If FirstLast Then
                arrlstPageList.Insert(1, C_PREV)
            Else
                arrlstPageList.Insert(0, C_PREV)
            End If
            arrlstPageList.Add(C_NEXT)
        End If


        If FirstLast Then
            arrlstPageList.Add(C_LAST)
        End If

        Return arrlstPageList
    End Function
#End Region

#Region "dlstPaging_ItemCommand"

    ''' <summary>
    ''' Header and footer items are ignored. ".." goes to the first page of the previous window;
    ''' from page 8 with a count of 5 that is (2-2)*5 = index 0. "..." goes to the first page of the
    ''' next window, 2*5 = index 10, which is page 11. Any other argument is a one-based page
    ''' number.
    ''' </summary>
    Private Sub dlstPaging_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataListCommandEventArgs) Handles dlstPaging.ItemCommand
        If (e.Item.ItemType = ListItemType.Item _
            OrElse e.Item.ItemType = ListItemType.AlternatingItem) Then
            If e.CommandArgument.Equals(C_FIRST) Then
                CurrentPageIndex = 0
            ElseIf e.CommandArgument.Equals(C_LAST) Then
                CurrentPageIndex = PageCount - 1
            ElseIf e.CommandArgument.Equals(C_PREV) Then
                CurrentPageIndex = Convert.ToInt32(Math.Ceiling(Convert.ToDouble(CurrentPageIndex + 1) / PageButtonCount) - 2) * PageButtonCount
            ElseIf e.CommandArgument.Equals(C_NEXT) Then
                CurrentPageIndex = Convert.ToInt32(Math.Ceiling(Convert.ToDouble(CurrentPageIndex + 1) / PageButtonCount)) * PageButtonCount
            Else
                CurrentPageIndex = Convert.ToInt32(e.CommandArgument) - 1
            End If

            Me.ViewState.Item("CurrentPageIndex") = CurrentPageIndex

            ' Rebuilds the window around the new index before OnClick fires, so the host sees the
            ' pager already moved. The command event args are passed as EventArgs.
            objPageList = GetPageList()
            dlstPaging.DataSource = objPageList
            dlstPaging.DataBind()

            RaiseEvent OnClick(Me, e)

        End If

    End Sub

#End Region

#Region "BindPager"
    ''' <summary>
    ''' Call after setting PageCount. With PageCount 0 nothing is bound, and the list keeps whatever
    ''' it last showed.
    ''' </summary>
    Public Sub BindPager()

        ' A count of 0 takes the page count, which is written to ViewState and stays in force on
        ' later requests.
        If PageButtonCount = 0 Then
            PageButtonCount = PageCount
        End If

        If PageCount > 0 Then
            objPageList = GetPageList()
            dlstPaging.DataSource = objPageList
            dlstPaging.DataBind()
        End If

    End Sub
#End Region

#Region "Clear"
    ''' <summary>
    ''' Binding Nothing empties the list; any exception is swallowed.
    ''' </summary>
    Public Sub Clear()
        Try

            dlstPaging.DataSource = Nothing
            dlstPaging.DataBind()

        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "dlstPaging_ItemDataBound"
    ''' <summary>
    ''' The label comes from objPageList at the item's position, and it is copied into
    ''' CommandArgument so ItemCommand can tell page numbers from navigation links.
    ''' </summary>
    Private Sub dlstPaging_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataListItemEventArgs) Handles dlstPaging.ItemDataBound

        If (e.Item.ItemType = ListItemType.Item OrElse _
                    e.Item.ItemType = ListItemType.AlternatingItem) Then

            Dim oLnkButton As System.Web.UI.WebControls.LinkButton = CType(e.Item.FindControl("lnkPageNos"), LinkButton)

            oLnkButton.Text = objPageList(e.Item.ItemIndex).ToString()
            oLnkButton.CommandArgument = oLnkButton.Text()

            ' Compared as strings, so only a number label can match. The current page is shown
            ' bold in the selected colour, and "return false" stops its click from posting back.
            If Convert.ToString(CurrentPageIndex + 1).Equals(oLnkButton.Text) Then

                oLnkButton.Attributes.Add("OnClick", "return false;")
                oLnkButton.Attributes.Add("style", "CURSOR: default; font-weight:bold;")
                oLnkButton.ForeColor = color_Selected_color

            Else

                ' Tooltips are set only on the navigation labels. Those for ".." and "..." state
                ' PageButtonCount as the size of the step.
                oLnkButton.Enabled = True

                If oLnkButton.Text = C_FIRST Then
                    oLnkButton.ToolTip = C_FIRST_TOOLTIP
                End If
                If oLnkButton.Text = C_LAST Then
                    oLnkButton.ToolTip = C_LAST_TOOLTIP
                End If

                If oLnkButton.Text = C_PREV Then
                    oLnkButton.ToolTip = "View prevoius " & PageButtonCount & " pages"
                End If

                If oLnkButton.Text = C_NEXT Then
                    oLnkButton.ToolTip = "View next " & PageButtonCount & " pages"
                End If

            End If

        End If

    End Sub


#End Region

End Class
