Imports System.Collections.Generic
Imports System.ComponentModel.Design
Imports System.Drawing
Imports System.Windows.Forms
Imports MivaVik
Imports Xunit

' Each test puts a real WizardTemplate (472x256) with real pages on a shown form.
Public Class WizardTests

    ''' <summary>
    ''' Pages go into the collection before the wizard is placed on the form and shown; each caller
    ''' disposes the returned form through Using.
    ''' </summary>
    Private Shared Function Show(ByVal wizard As WizardTemplate, ByVal ParamArray pages As WizardPage()) As Form
        Dim form As New Form
        For Each page As WizardPage In pages
            wizard.Pages.Add(page)
        Next
        form.Controls.Add(wizard)
        form.Show()
        Return form
    End Function

    ''' <summary>
    ''' Three fresh pages with default settings: interior style, no captions and every button
    ''' setting True.
    ''' </summary>
    Private Shared Function ThreePages() As WizardPage()
        Return New WizardPage() {New WizardPage, New WizardPage, New WizardPage}
    End Function

    <Fact>
    Public Sub PagesAreShownOneAtATimeAndLaidOutByStyle()
        Dim wizard As New WizardTemplate
        Dim welcome As New WizardPage With {.PageStyle = PageStyle.eWPS_Exterior}
        Dim inner As New WizardPage With {.HeaderCaption = "Title", .SubHeaderCaption = "Sub"}
        Using form As Form = Show(wizard, welcome, inner)
            Assert.True(wizard.Controls.Contains(welcome) And wizard.Controls.Contains(inner))
            Assert.True(welcome.Visible)
            Assert.False(inner.Visible)
            Assert.False(wizard.Headerpanel.Visible)
            ' The exterior page fills the whole width above the button strip: 256 - 216 leaves 40
            ' pixels below it for the buttons.
            Assert.Equal(New Rectangle(0, 0, 472, 216), welcome.Bounds)
            wizard.GotoPage(1)
            Assert.False(welcome.Visible)
            Assert.True(inner.Visible)
            Assert.True(wizard.Headerpanel.Visible)
            ' The interior page starts under the 56-pixel header and ends at the same line as the
            ' exterior page: 56 + 160 = 216.
            Assert.Equal(New Rectangle(0, 56, 472, 160), inner.Bounds)
            Assert.Equal("Title", wizard.HeaderCaption.Text)
            Assert.Equal("Sub", wizard.SubHeaderCaption.Text)
        End Using
    End Sub

    <Fact>
    Public Sub NextAndPreviousStepThroughPages()
        Dim wizard As New WizardTemplate
        Dim pages As WizardPage() = ThreePages()
        Dim moved As New List(Of WizardPage)
        ' The list records each page passed to OnMoveNext, in order.
        AddHandler wizard.OnMoveNext, Sub(page) moved.Add(page)
        Using form As Form = Show(wizard, pages)
            Assert.False(wizard.btnPrevious.Enabled)
            wizard.btnNext.PerformClick()
            Assert.True(pages(1).Visible)
            wizard.btnNext.PerformClick()
            ' The third click is on the last page, so the test expects no move and no event: moved
            ' holds only pages 1 and 2.
            wizard.btnNext.PerformClick()
            Assert.Same(pages(2), wizard.CurrentPage)
            Assert.Equal(New WizardPage() {pages(1), pages(2)}, moved)
            wizard.btnPrevious.PerformClick()
            Assert.Same(pages(1), wizard.CurrentPage)
            Assert.True(pages(1).Visible)
            ' With page 1 as the first page, the test expects Previous to turn off.
            wizard.StartItemIndex = 1
            Assert.False(wizard.btnPrevious.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub FinishAndCancelRaiseTheirEvents()
        Dim wizard As New WizardTemplate
        Dim said As String = ""
        ' The appended letters record which handlers ran and in what order.
        AddHandler wizard.FinishClick, Sub() said &= "F"
        AddHandler wizard.CancelClick, Sub() said &= "C"
        Using form As Form = Show(wizard, New WizardPage)
            wizard.btnFinish.PerformClick()
            wizard.btnCancel.PerformClick()
        End Using
        ' "FC" shows that both clicks raised their events, Finish first; Finish is enabled because
        ' the single page keeps its default settings.
        Assert.Equal("FC", said)
    End Sub

    <Fact>
    Public Sub PageButtonSettingsSetTheButtons()
        Dim wizard As New WizardTemplate
        Dim first As New WizardPage With {.HasFinishButton = False}
        Dim second As New WizardPage
        Using form As Form = Show(wizard, first, second)
            ' The first page's setting, given before it was added, applies as soon as the wizard
            ' shows it.
            Assert.False(wizard.btnFinish.Enabled)
            second.HasNextButton = False
            ' second is not the current page yet, so its change must leave Next alone.
            Assert.True(wizard.btnNext.Enabled)
            wizard.btnNext.PerformClick()
            ' Moving to second applies its settings: Finish on by default, Next off from the
            ' change above.
            Assert.True(wizard.btnFinish.Enabled)
            Assert.False(wizard.btnNext.Enabled)
            ' On the current page each change reaches its button at once.
            second.HasFinishButton = False
            second.HasPreviousButton = False
            second.HasCancelButton = False
            second.HasNextButton = True
            Assert.False(wizard.btnFinish.Enabled)
            Assert.False(wizard.btnPrevious.Enabled)
            Assert.False(wizard.btnCancel.Enabled)
            Assert.True(wizard.btnNext.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub GotoPageAndStartItemIndexKeepToTheRange()
        Dim wizard As New WizardTemplate
        Dim pages As WizardPage() = ThreePages()
        Using form As Form = Show(wizard, pages)
            wizard.GotoPage(2)
            Assert.True(pages(2).Visible)
            wizard.GotoPage(4)
            ' Indexes outside 0..2 are expected to leave the current page unchanged.
            wizard.GotoPage(-1)
            Assert.Same(pages(2), wizard.CurrentPage)
            wizard.StartItemIndex = 5
            ' StartItemIndex is clamped to the page range: 5 becomes Count - 1 = 2, and -2 becomes
            ' 0 below.
            Assert.Equal(2, wizard.StartItemIndex)
            Assert.Same(pages(2), wizard.CurrentPage)
            wizard.StartItemIndex = -2
            Assert.Equal(0, wizard.StartItemIndex)
            Assert.True(pages(0).Visible)
        End Using
    End Sub

    <Fact>
    Public Sub RemovedPagesLeaveBothPagesAndControls()
        Dim wizard As New WizardTemplate
        Dim pages As WizardPage() = ThreePages()
        Using form As Form = Show(wizard, pages)
            ' Removing from Pages is expected to also take the page out of the wizard's controls.
            wizard.Pages.Remove(pages(0))
            Assert.False(wizard.Controls.Contains(pages(0)))
            ' After the removal pages(1) is at index 0 and pages(2) at index 1, so this shows
            ' pages(2).
            wizard.GotoPage(1)
            ' Removing the shown page's control is expected to drop it from Pages and fall back to
            ' pages(1), the only page left.
            wizard.Controls.Remove(pages(2))
            Assert.Equal(-1, wizard.Pages.IndexOf(pages(2)))
            Assert.Same(pages(1), wizard.CurrentPage)
            Assert.True(pages(1).Visible)
            ' Clear removes the pages one by one, so each removal takes its control out as well.
            wizard.Pages.Clear()
            Assert.False(wizard.Controls.Contains(pages(1)))
        End Using
    End Sub

    <Fact>
    Public Sub DesignerHostsTheWizardAndMakesAnAddedPageCurrent()
        Using surface As New DesignSurface(GetType(Form))
            Dim host As IDesignerHost = CType(surface.GetService(GetType(IDesignerHost)), IDesignerHost)
            Dim wizard As WizardTemplate = CType(host.CreateComponent(GetType(WizardTemplate)), WizardTemplate)
            ' The test expects the host to create a WizardTemplateDesigner for the wizard.
            Dim designer As WizardTemplateDesigner = Assert.IsType(Of WizardTemplateDesigner)(host.GetDesigner(wizard))
            CType(host.RootComponent, Form).Controls.Add(wizard)
            ' The mouse reaches Next and Previous, and nothing else of the wizard.
            Dim hitTest As Reflection.MethodInfo = GetType(WizardTemplateDesigner).GetMethod("GetHitTest", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            ' GetHitTest takes screen coordinates, so a point 5 pixels inside each button is
            ' converted with PointToScreen first.
            Assert.True(CBool(hitTest.Invoke(designer, {wizard.btnNext.PointToScreen(New Point(5, 5))})))
            Assert.True(CBool(hitTest.Invoke(designer, {wizard.btnPrevious.PointToScreen(New Point(5, 5))})))
            Assert.False(CBool(hitTest.Invoke(designer, {wizard.btnFinish.PointToScreen(New Point(5, 5))})))
            wizard.Pages.Add(CType(host.CreateComponent(GetType(WizardPage)), WizardPage))
            Dim added As WizardPage = CType(host.CreateComponent(GetType(WizardPage)), WizardPage)
            wizard.Pages.Add(added)
            ' In the designer, the page added last is expected to become the current page.
            Assert.Same(added, wizard.CurrentPage)
        End Using
    End Sub

    <Fact>
    Public Sub ThreeDLineDrawsItsLineOnlyWhileTheTextLeavesRoom()
        Dim line As New ThreeDLine With {.Text = "Heading", .Spacing = 6, .Size = New Size(200, 16)}
        Assert.True(LineDrawn(line))
        line.Spacing = 200
        ' With Spacing equal to the full 200-pixel width, the test expects no line to be drawn.
        Assert.False(LineDrawn(line))
    End Sub

    ' True when the column near the right edge, past the text, holds any pixel that is not the back colour.
    Private Shared Function LineDrawn(ByVal line As ThreeDLine) As Boolean
        Using bmp As New Bitmap(line.Width, line.Height)
            ' DrawToBitmap renders the control even though it is on no form.
            line.DrawToBitmap(bmp, New Rectangle(0, 0, line.Width, line.Height))
            For y As Integer = 0 To line.Height - 1
                ' Column Width - 3, 197 for this 200-pixel line, is checked in each of its 16
                ' rows.
                If bmp.GetPixel(line.Width - 3, y).ToArgb <> line.BackColor.ToArgb Then Return True
            Next
        End Using
        Return False
    End Function
End Class
