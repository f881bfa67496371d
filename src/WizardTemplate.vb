' A wizard user control that holds a page collection and shows only the page at the current index,
' with Previous, Next, Cancel and Finish buttons below it. Collection events (add, remove, change,
' and per-page button-state changes) and the control's own add, remove and resize overrides all
' funnel into DisplayCurrentPage. That method calls CheckState first to set the buttons, then lays
' out every page and the header. The shared state is m_lCurrentItem: navigation, GotoPage,
' StartItemIndex and InitLayout each write it before redisplaying. In design mode, extra steps
' notify the designer's change and selection services, and the navigation buttons stay enabled so
' pages can be browsed on the design surface.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Windows.Forms


''' <summary>
''' The DesignerAttribute makes the design surface use WizardTemplateDesigner for this control, and
''' ToolboxItem(True) lets it appear in the toolbox.
''' </summary>
<Serializable(), _
ToolboxBitmap(GetType(WizardTemplate)), _
System.ComponentModel.ToolboxItem(True), _
System.ComponentModel.DesignerAttribute(GetType(WizardTemplateDesigner))> _
Public Class WizardTemplate
    Inherits System.Windows.Forms.UserControl

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' ResizeRedraw repaints on every resize, ContainerControl lets the hosted pages take
        ' focus, and the double-buffer, user-paint and all-painting-in-WM_PAINT trio paints
        ' off-screen in one pass; UpdateStyles applies the flags.
        Me.SetStyle(ControlStyles.ResizeRedraw, True)
        Me.SetStyle(ControlStyles.UserMouse, True)
        Me.SetStyle(ControlStyles.ContainerControl, True)
        Me.SetStyle(ControlStyles.Selectable, True)
        Me.SetStyle(ControlStyles.DoubleBuffer Or ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint, True)
        Me.UpdateStyles()
    End Sub

#Region "Variables"
    ''' <summary>
    ''' WithEvents makes the Handles clauses below receive this collection's events, and assigning a
    ''' new collection through the Pages setter rewires them to it.
    ''' </summary>
    Private WithEvents m_colPages As WizardPageCollection = New WizardPageCollection
    ''' <summary>
    ''' Only the SelectedPane setter writes this; the SelectedPane getter reads the page at
    ''' m_lCurrentItem instead.
    ''' </summary>
    Private m_SelectedItem As WizardPage = Nothing
    ''' <summary>
    ''' When above zero, this is also the floor for Previous in CheckState.
    ''' </summary>
    Private m_lStartItem As Int32
    ''' <summary>
    ''' Index into Pages of the shown page; every navigation path writes it and then calls
    ''' DisplayCurrentPage.
    ''' </summary>
    Private m_lCurrentItem As Int32
#End Region

#Region "Events"
    ''' <summary>
    ''' Raised by Next after the new page is already shown, passing that page.
    ''' </summary>
    Public Event OnMoveNext(ByVal NextWizPanel As WizardPage)
    Public Event FinishClick()
    Public Event CancelClick()

#End Region

#Region "Page Collection Events"

    ''' <summary>
    ''' Re-lays out the pages, then tells the designer the control changed so it is reserialized and
    ''' the current page becomes selected.
    ''' </summary>
    Private Sub m_colPages_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_colPages.Changed
        Try
            DisplayCurrentPage()
            UpdateDesignTimeComponents()
            Invalidate()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' The sender is the added page; it is parented only if not already among Controls, so a page
    ''' is never added twice.
    ''' </summary>
    Private Sub m_colPages_Added(ByVal sender As Object) Handles m_colPages.Added
        Try
            If Not sender Is Nothing Then
                If Not Me.Controls.Contains(CType(sender, Control)) Then
                    Me.Controls.Add(CType(sender, Control))
                End If
                If DesignMode Then
                    ' The new page becomes current, so adding a third page to a two-page wizard
                    ' sets the index to 2 and shows that page.
                    m_lCurrentItem = Pages.IndexOf(CType(sender, WizardPage))
                End If
                DisplayCurrentPage()
            End If
        Catch ex As Exception
            Throw New System.Exception(ex.Message, ex)
        End Try
        Invalidate()
    End Sub

    ''' <summary>
    ''' Hides the page and detaches it; any exception here is discarded. Removing it from Controls
    ''' also raises OnControlRemoved, which moves the current index.
    ''' </summary>
    Private Sub m_colPages_ItemRemoved(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_colPages.ItemRemoved
        Dim page As WizardPage = CType(sender, WizardPage)
        Try
            If page.Visible Then
                page.Visible = False
            End If
            If Not page Is Nothing Then
                Me.Controls.Remove(page)
            End If
            Me.Refresh()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Only runs in design mode. The change notification passes Nothing for member and values,
    ''' meaning the whole control changed. The selection list then holds just the current page, so
    ''' the property grid shows that page.
    ''' </summary>
    Friend Sub UpdateDesignTimeComponents()
        If DesignMode Then
            Dim selectedList As ArrayList
            Dim selectionService As ISelectionService
            Dim changeService As IComponentChangeService = CType(GetService(GetType(IComponentChangeService)), IComponentChangeService)
            changeService.OnComponentChanged(Me, Nothing, Nothing, Nothing)
            changeService = Nothing
            If Not SelectedPane Is Nothing Then
                selectionService = CType(GetService(GetType(ISelectionService)), ISelectionService)
                selectedList = New ArrayList
                selectedList.Add(SelectedPane)
                selectionService.SetSelectedComponents(selectedList)
            End If
        End If
    End Sub

    ''' <summary>
    ''' A page's button flag affects the live button only while that page is current; the flags of
    ''' other pages are read later by CheckState when they become current.
    ''' </summary>
    Private Sub m_colPages_CancelButtonStateChange(ByVal sender As Object, ByVal bEnabled As Boolean) Handles m_colPages.CancelButtonStateChange
        If sender Is CurrentPage Then
            Me.btnCancel.Enabled = bEnabled
        End If
        Invalidate()
    End Sub

    Private Sub m_colPages_FinishButtonStateChange(ByVal sender As Object, ByVal bEnabled As Boolean) Handles m_colPages.FinishButtonStateChange
        If sender Is CurrentPage Then
            Me.btnFinish.Enabled = bEnabled
        End If
        Invalidate()
    End Sub

    Private Sub m_colPages_NextButtonStateChange(ByVal sender As Object, ByVal bEnabled As Boolean) Handles m_colPages.NextButtonStateChange
        If sender Is CurrentPage Then
            Me.btnNext.Enabled = bEnabled
        End If
        Invalidate()
    End Sub

    Private Sub m_colPages_PreviousButtonStateChange(ByVal sender As Object, ByVal bEnabled As Boolean) Handles m_colPages.PreviousButtonStateChange
        If sender Is CurrentPage Then
            Me.btnPrevious.Enabled = bEnabled
        End If
        Invalidate()
    End Sub
#End Region

#Region "Properties"


    <DescriptionAttribute("Determines what page you want the Wizard to start at")> _
    Public Property StartItemIndex() As Integer
        Get
            Return m_lStartItem
        End Get
        Set(ByVal Value As Integer)
            ' Clamped to the range 0..Pages.Count - 1. With 3 pages, 5 becomes 2 and -2 becomes 0.
            m_lStartItem = Value
            If m_lStartItem >= Pages.Count Then
                m_lStartItem = Pages.Count - 1
            End If
            ' With an empty collection the first clamp yields -1, which this raises to 0.
            If m_lStartItem < 0 Then
                m_lStartItem = 0
            End If
            m_lCurrentItem = m_lStartItem
            DisplayCurrentPage()
            Invalidate()
        End Set
    End Property

    Private m_HeaderPicture As Image
    Private m_HeaderSmallPicture As Image
    Private m_HeaderTitle As String = "ValsaTo"
    Private m_HeaderSubHeading As String = "Please add a panel"
    ''' <summary>
    ''' Stored directly as the header panel's background image, so it shows behind the captions on
    ''' interior pages.
    ''' </summary>
    <DescriptionAttribute("Sets the Banner image for Interior Pages")> _
    Public Property BannerImage() As System.Drawing.Image
        Get
            Return Me.Headerpanel.BackgroundImage
        End Get
        Set(ByVal Value As System.Drawing.Image)
            Me.Headerpanel.BackgroundImage = Value
            Invalidate()
        End Set
    End Property


    ''' <summary>
    ''' Content serialization makes the designer write out the pages inside the collection. IIf
    ''' evaluates both arguments, so the getter builds a new collection on every call. When the
    ''' field is Nothing, that new collection is returned without being stored.
    ''' </summary>
    <DescriptionAttribute("Wizard page collection"), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public Property Pages() As WizardPageCollection
        Get
            Return CType(IIf(m_colPages Is Nothing, New WizardPageCollection, m_colPages), WizardPageCollection)
        End Get
        Set(ByVal Value As WizardPageCollection)
            m_colPages = Value
            Invalidate()
        End Set
    End Property

    <DescriptionAttribute("Returns the viewed page")> _
    Public ReadOnly Property CurrentPage() As WizardPage
        Get
            Return Pages.Item(m_lCurrentItem)
        End Get
    End Property

    ''' <summary>
    ''' Reads the same index as CurrentPage; CheckState, OnGotFocus and the design-time selection
    ''' all use it.
    ''' </summary>
    <DefaultValue(GetType(WizardPage), Nothing)> _
    Friend Property SelectedPane() As WizardPage
        Get
            Return Pages.Item(m_lCurrentItem)
        End Get
        Set(ByVal Value As WizardPage)
            Try
                m_SelectedItem = Value
            Catch ex As Exception

            End Try

            Invalidate()
        End Set
    End Property
#End Region

#Region "Custom Methods and Implementation"


    ''' <summary>
    ''' An index outside 0..Pages.Count - 1 throws, but the exception is caught here, so the current
    ''' page stays as it was and the caller sees no error.
    ''' </summary>
    Sub GotoPage(ByVal Index As Integer)
        Try
            If Index < 0 Or Index > Pages.Count - 1 Then
                Throw New System.Exception("No panel with that index exists!")
            End If
            m_lCurrentItem = Index
            If m_lCurrentItem >= Pages.Count Then
                m_lCurrentItem = Pages.Count
            End If
            If m_lCurrentItem < 0 Then
                m_lCurrentItem = 0
            End If

            ' Invalidate below runs even when the index was rejected.
            DisplayCurrentPage()
        Catch ex As Exception

        End Try
        Invalidate()
    End Sub

    ''' <summary>
    ''' Sets the buttons. In design mode Next and Previous are forced on so the developer can
    ''' browse, and Cancel and Finish are forced off. At run time the current page's flags are
    ''' applied first, then Previous and Next are narrowed by position.
    ''' </summary>
    Private Sub CheckState()
        Me.btnPrevious.Enabled = m_lCurrentItem > 0
        If DesignMode Then
            Me.btnNext.Enabled = True
            Me.btnPrevious.Enabled = True
            Me.btnCancel.Enabled = False
            Me.btnFinish.Enabled = False
        Else
            If Pages.Count > 0 Then
                If Not SelectedPane Is Nothing Then
                    Me.btnFinish.Enabled = SelectedPane.HasFinishButton
                    Me.btnNext.Enabled = SelectedPane.HasNextButton
                    Me.btnPrevious.Enabled = SelectedPane.HasPreviousButton
                    Me.btnCancel.Enabled = SelectedPane.HasCancelButton

                    ' Previous cannot go back before the start page. With StartItemIndex 2,
                    ' current 2 gives off even if the page allows it, and current 3 gives on if
                    ' HasPreviousButton.
                    If m_lStartItem > 0 Then
                        Me.btnPrevious.Enabled = m_lCurrentItem > m_lStartItem And SelectedPane.HasPreviousButton
                    Else
                        Me.btnPrevious.Enabled = m_lCurrentItem > 0 And SelectedPane.HasPreviousButton
                    End If

                    ' Next is only ever turned off here, never on. With 4 pages and current 3, 3 <
                    ' 3 is false, so the last page has no Next.
                    If Me.btnNext.Enabled Then
                        Me.btnNext.Enabled = m_lCurrentItem < Pages.Count - 1
                    End If
                Else
                    Me.btnFinish.Enabled = False
                    Me.btnNext.Enabled = False
                    Me.btnPrevious.Enabled = False
                    Me.btnCancel.Enabled = False
                End If
            Else
                Me.btnFinish.Enabled = False
                Me.btnNext.Enabled = False
                Me.btnPrevious.Enabled = False
                Me.btnCancel.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Any added control, page or not, triggers a relayout, so a newly parented page is sized and
    ''' hidden or shown at once.
    ''' </summary>
    Protected Overrides Sub OnControlAdded(ByVal e As System.Windows.Forms.ControlEventArgs)
        MyBase.OnControlAdded(e)
        Try
            DisplayCurrentPage()
            Invalidate()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Protected Overrides Sub OnControlRemoved(ByVal e As System.Windows.Forms.ControlEventArgs)
        MyBase.OnControlRemoved(e)
        ' The exact-type test skips controls whose type derives from WizardPage.
        If e.Control.GetType Is GetType(WizardPage) Then
            ' The index is checked before Pages.Remove, since IndexOf would not find the page
            ' afterwards. Removing the current page 2 steps back to page 1; removing page 0 stays
            ' at 0.
            If Pages.IndexOf(CType(e.Control, WizardPage)) = m_lCurrentItem Then
                m_lCurrentItem -= 1
                If m_lCurrentItem < 0 Then
                    m_lCurrentItem = 0
                End If
                DisplayCurrentPage()
            End If
            ' Also takes the page out of the containing form's own Controls when the control sits
            ' on a form.
            If Not Me.FindForm Is Nothing Then
                Me.FindForm.Controls.Remove(e.Control)
            End If
            Pages.Remove(CType(e.Control, WizardPage))
            ' In design mode the view resets to page 0 and the layout is redone from
            ' StartItemIndex.
            If DesignMode Then
                m_lCurrentItem = 0
                InitLayout()
            End If
            ' Pumps pending window messages so repainting happens before returning.
            System.Windows.Forms.Application.DoEvents()
        End If
    End Sub

    ''' <summary>
    ''' Passes focus on to the current page so keyboard input reaches its controls.
    ''' </summary>
    Protected Overrides Sub OnGotFocus(ByVal e As System.EventArgs)
        MyBase.OnGotFocus(e)
        If Not SelectedPane Is Nothing Then
            SelectedPane.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Runs when the control is laid out in its parent and starts the wizard at StartItemIndex.
    ''' </summary>
    Protected Overrides Sub InitLayout()
        MyBase.InitLayout()
        m_lCurrentItem = StartItemIndex
        DisplayCurrentPage()
        CheckState()
        Invalidate()
    End Sub

    Private Sub wizard_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.EnabledChanged
        Invalidate()
    End Sub

    ''' <summary>
    ''' Page sizes depend on the control's size, so each resize recomputes them.
    ''' </summary>
    Private Sub wizard_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        DisplayCurrentPage()
        Invalidate()
    End Sub

    ''' <summary>
    ''' Increments first, then validates. With 3 pages on index 2, the index becomes 3 and is reset
    ''' to 2 with no redisplay and no OnMoveNext.
    ''' </summary>
    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        m_lCurrentItem += 1
        If m_lCurrentItem <= Pages.Count - 1 Then
            DisplayCurrentPage()
            RaiseEvent OnMoveNext(Pages.Item(m_lCurrentItem))
            Invalidate()
        Else
            m_lCurrentItem = Pages.Count - 1
            Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' At index 0 the index stays 0 with no redraw. The start-page floor is not checked here; it
    ''' applies only through the button state.
    ''' </summary>
    Private Sub btnPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrevious.Click
        m_lCurrentItem -= 1
        If m_lCurrentItem < 0 Then
            m_lCurrentItem = 0
        Else
            CheckState()
            DisplayCurrentPage()
            Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' Cancel and Finish only raise events; closing or committing is left to the handlers.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        RaiseEvent CancelClick()
        Invalidate()
    End Sub

    Private Sub btnFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFinish.Click
        RaiseEvent FinishClick()
        Invalidate()
    End Sub

    ''' <summary>
    ''' In design mode a mouse-up runs the click handler via PerformClick, which lets the developer
    ''' page through the wizard on the design surface.
    ''' </summary>
    Private Sub btnPrevious_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnPrevious.MouseUp
        If DesignMode Then
            Me.btnPrevious.PerformClick()
        End If
    End Sub

    Private Sub btnNext_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnNext.MouseUp
        If DesignMode Then
            Me.btnNext.Select()
            Me.btnNext.PerformClick()
        End If
    End Sub

    Private Sub btnNext_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnNext.MouseDown
        If DesignMode Then
            Me.btnNext.Select()
        End If
        ' Forwards the mouse-down to the wizard's own OnMouseDown in all modes; Previous's
        ' mouse-down does not do this.
        MyBase.OnMouseDown(e)
    End Sub

    Private Sub btnPrevious_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnPrevious.MouseDown
        If DesignMode Then
            Me.btnPrevious.Select()
        End If
    End Sub

    ''' <summary>
    ''' CheckState runs first, so buttons reflect the current index even if layout fails. Any
    ''' exception is discarded, leaving whatever layout was already applied.
    ''' </summary>
    Friend Sub DisplayCurrentPage()
        Dim p As WizardPage
        Try

            CheckState()
            If Pages.Count > 0 Then
                Dim o As WizardPage
                For Each o In Pages
                    ' For a 500x400 control with a 60-high header and a 40-high button panel, an
                    ' exterior page is placed at (0,0) with size 500x360, and an interior page at
                    ' (0,60) with size 500x300.
                    If o.PageStyle = PageStyle.eWPS_Exterior Then
                        ' Any exterior page hides the header during the loop, even one that is not
                        ' current; the header returns only below, when the current page is
                        ' interior.
                        Me.Headerpanel.Visible = False
                        o.Location = New System.Drawing.Point(0, 0)
                        o.Size = New System.Drawing.Size(Me.Width, Me.Height - Me.ButtonPanel.Height)
                        o.BringToFront()
                    Else
                        o.Location = New System.Drawing.Point(0, Me.Headerpanel.Height)
                        o.Size = New System.Drawing.Size(Me.Width, Me.Height - (Me.Headerpanel.Height + Me.ButtonPanel.Height))
                    End If
                    ' Only the page whose index equals m_lCurrentItem is visible.
                    o.Visible = (m_lCurrentItem = Pages.IndexOf(o))
                Next

                If Not CurrentPage Is Nothing Then
                    p = CurrentPage
                    ' Brought to front so the header is drawn above the page area, with captions
                    ' taken from the current page.
                    If p.PageStyle = PageStyle.eWPS_Interior Then
                        Me.Headerpanel.Visible = True
                        Me.Headerpanel.BringToFront()
                        Me.HeaderCaption.Text = p.HeaderCaption
                        Me.SubHeaderCaption.Text = p.SubHeaderCaption
                    End If
                End If
            Else
                ' With no pages, the header is hidden and its captions are cleared.
                Me.Headerpanel.Visible = False
                Me.HeaderCaption.Text = Nothing
                Me.SubHeaderCaption.Text = Nothing
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Returns the page count, or 0 when Pages yields Nothing.
    ''' </summary>
    Friend Function InternalItemCount() As Integer

        Try
            If Not Pages Is Nothing Then
                Return Pages.Count
            Else
                Return 0
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function
#End Region

    Private Sub btnNext_ChangeUICues(ByVal sender As Object, ByVal e As System.Windows.Forms.UICuesEventArgs) Handles btnNext.ChangeUICues

    End Sub
End Class
