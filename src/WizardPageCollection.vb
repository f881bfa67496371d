Option Explicit On 

''' <summary>
''' The wizard's list of pages. Item gives Nothing for an index outside 0..Count-1. Every insert
''' raises Added with the page, every removal ItemRemoved with the page, and both then raise
''' Changed. The button-state events of the pages in the list are passed on with the page as
''' sender.
''' </summary>
Public Class WizardPageCollection
    Inherits CollectionBase

    Public Event Added(ByVal sender As Object)
    Public Event ItemRemoved(ByVal sender As Object, ByVal e As EventArgs)
    Public Event Changed(ByVal sender As Object, ByVal e As EventArgs)
    Public Event CancelButtonStateChange(ByVal sender As Object, ByVal bEnabled As Boolean)
    Public Event FinishButtonStateChange(ByVal sender As Object, ByVal bEnabled As Boolean)
    Public Event NextButtonStateChange(ByVal sender As Object, ByVal bEnabled As Boolean)
    Public Event PreviousButtonStateChange(ByVal sender As Object, ByVal bEnabled As Boolean)

    Default Public ReadOnly Property Item(ByVal index As Integer) As WizardPage
        Get
            If index < 0 Or index >= List.Count Then
                Return Nothing
            End If
            Return CType(List.Item(index), WizardPage)
        End Get
    End Property

    Public Function Add(ByVal page As WizardPage) As Integer
        Return List.Add(page)
    End Function

    Public Function IndexOf(ByVal page As WizardPage) As Integer
        Return List.IndexOf(page)
    End Function

    ' A page no longer in the list is passed over.
    Public Sub Remove(ByVal page As WizardPage)
        If List.Contains(page) Then
            List.Remove(page)
        End If
    End Sub

    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        Dim page As WizardPage = CType(value, WizardPage)
        AddHandler page.CancelButtonStateChange, AddressOf Page_CancelButtonStateChange
        AddHandler page.FinishButtonStateChange, AddressOf Page_FinishButtonStateChange
        AddHandler page.NextButtonStateChange, AddressOf Page_NextButtonStateChange
        AddHandler page.PreviousButtonStateChange, AddressOf Page_PreviousButtonStateChange
        RaiseEvent Added(page)
        RaiseEvent Changed(Me, EventArgs.Empty)
    End Sub

    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        Dim page As WizardPage = CType(value, WizardPage)
        RemoveHandler page.CancelButtonStateChange, AddressOf Page_CancelButtonStateChange
        RemoveHandler page.FinishButtonStateChange, AddressOf Page_FinishButtonStateChange
        RemoveHandler page.NextButtonStateChange, AddressOf Page_NextButtonStateChange
        RemoveHandler page.PreviousButtonStateChange, AddressOf Page_PreviousButtonStateChange
        RaiseEvent ItemRemoved(page, EventArgs.Empty)
        RaiseEvent Changed(Me, EventArgs.Empty)
    End Sub

    ' Clear takes each page out as Remove does, so the wizard drops it from its controls.
    Protected Overrides Sub OnClear()
        Do While List.Count > 0
            List.RemoveAt(List.Count - 1)
        Loop
    End Sub

    Private Sub Page_CancelButtonStateChange(ByVal sender As Object, ByVal bEnabled As Boolean)
        RaiseEvent CancelButtonStateChange(sender, bEnabled)
    End Sub

    Private Sub Page_FinishButtonStateChange(ByVal sender As Object, ByVal bEnabled As Boolean)
        RaiseEvent FinishButtonStateChange(sender, bEnabled)
    End Sub

    Private Sub Page_NextButtonStateChange(ByVal sender As Object, ByVal bEnabled As Boolean)
        RaiseEvent NextButtonStateChange(sender, bEnabled)
    End Sub

    Private Sub Page_PreviousButtonStateChange(ByVal sender As Object, ByVal bEnabled As Boolean)
        RaiseEvent PreviousButtonStateChange(sender, bEnabled)
    End Sub
End Class 'WizardPageCollection
