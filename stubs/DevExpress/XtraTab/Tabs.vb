' Stand-in for the DevExpress tab control (DevExpress.XtraTab): a TabControl whose pages can be hidden (PageVisible) and which reports page changes with SelectedPageChanged.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls

Namespace DevExpress.XtraTab

    Public Enum TabButtons
        None
        Close
    End Enum

    Public Enum TabButtonShowMode
        [Default]
        Never
        Always
    End Enum

    Public Class TabPageChangedEventArgs
        Inherits EventArgs

        Public Sub New(ByVal prevPage As XtraTabPage, ByVal page As XtraTabPage)
            Me.PrevPage = prevPage
            Me.Page = page
        End Sub

        Public ReadOnly Property PrevPage As XtraTabPage
        Public ReadOnly Property Page As XtraTabPage
    End Class

    Public Delegate Sub TabPageChangedEventHandler(ByVal sender As Object, ByVal e As TabPageChangedEventArgs)

    ''' <summary>A tab page; PageVisible False takes it out of its tab control, True puts it back in its first place.</summary>
    Public Class XtraTabPage
        Inherits TabPage

        Private _pageVisible As Boolean = True

        Friend Property Owner As XtraTabControl

        Public Property PageVisible As Boolean
            Get
                Return _pageVisible
            End Get
            Set(value As Boolean)
                If _pageVisible = value Then Return
                _pageVisible = value
                If Owner IsNot Nothing Then Owner.ShowPage(Me, value)
            End Set
        End Property
    End Class

    Public Class XtraTabControl
        Inherits TabControl
        Implements ISupportInitialize

        Private ReadOnly _allPages As New List(Of XtraTabPage)
        Private _showTabHeader As DefaultBoolean = DefaultBoolean.Default
        Private _pendingPage As XtraTabPage
        Private _previousPage As XtraTabPage
        Private _changingPages As Boolean
        Private _initializing As Boolean

        Public Event SelectedPageChanged As TabPageChangedEventHandler

        ''' <summary>
        ''' BorderStyle, BorderStylePage, HeaderAutoFill, HeaderButtons and HeaderButtonsShowMode
        ''' are only stored here. In DevExpress they change the borders and the header buttons that
        ''' are drawn.
        ''' </summary>
        Public Property BorderStyle As BorderStyles = BorderStyles.Default
        Public Property BorderStylePage As BorderStyles = BorderStyles.Default
        Public Property HeaderAutoFill As DefaultBoolean = DefaultBoolean.Default
        Public Property HeaderButtons As TabButtons = TabButtons.None
        Public Property HeaderButtonsShowMode As TabButtonShowMode = TabButtonShowMode.Default

        ''' <summary>False hides the tab headers (the pages are then chosen from code).</summary>
        Public Property ShowTabHeader As DefaultBoolean
            Get
                Return _showTabHeader
            End Get
            Set(value As DefaultBoolean)
                _showTabHeader = value
                If value = DefaultBoolean.False Then
                    Appearance = TabAppearance.FlatButtons
                    ItemSize = New Size(0, 1)
                    SizeMode = TabSizeMode.Fixed
                Else
                    Appearance = TabAppearance.Normal
                    SizeMode = TabSizeMode.Normal
                End If
            End Set
        End Property

        ''' <summary>The selected page; a page set before it is added is selected when it is added.</summary>
        Public Property SelectedTabPage As XtraTabPage
            Get
                Return TryCast(SelectedTab, XtraTabPage)
            End Get
            Set(value As XtraTabPage)
                If value IsNot Nothing AndAlso Not TabPages.Contains(value) Then
                    _pendingPage = value
                Else
                    SelectedTab = value
                End If
            End Set
        End Property

        Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            Dim page As XtraTabPage = TryCast(e.Control, XtraTabPage)
            If page Is Nothing Then Return
            page.Owner = Me
            If Not _allPages.Contains(page) Then _allPages.Add(page)
            If page Is _pendingPage Then
                _pendingPage = Nothing
                SelectedTab = page
            End If
        End Sub

        ''' <summary>Takes a page out, or puts it back among the visible pages in its original order.</summary>
        Friend Sub ShowPage(ByVal page As XtraTabPage, ByVal visible As Boolean)
            _changingPages = True
            Try
                If Not visible Then
                    ' In this stub, hiding a page removes it from TabPages, so counts and indexes
                    ' skip it. In DevExpress a hidden page stays in TabPages and only its header
                    ' disappears.
                    TabPages.Remove(page)
                ElseIf Not TabPages.Contains(page) Then
                    Dim index As Integer = 0
                    For Each other As XtraTabPage In _allPages
                        If other Is page Then Exit For
                        If TabPages.Contains(other) Then index += 1
                    Next
                    TabPages.Insert(index, page)
                End If
            Finally
                _changingPages = False
            End Try
            OnSelectedIndexChanged(EventArgs.Empty)
        End Sub

        ''' <summary>Raises SelectedPageChanged when another page is selected (not between BeginInit and EndInit).</summary>
        Protected Overrides Sub OnSelectedIndexChanged(ByVal e As EventArgs)
            If _changingPages Then Return
            MyBase.OnSelectedIndexChanged(e)
            Dim page As XtraTabPage = SelectedTabPage
            If page Is _previousPage Then Return
            Dim previous As XtraTabPage = _previousPage
            _previousPage = page
            If Not _initializing Then RaiseEvent SelectedPageChanged(Me, New TabPageChangedEventArgs(previous, page))
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _initializing = False
            _previousPage = SelectedTabPage
        End Sub
    End Class

End Namespace
