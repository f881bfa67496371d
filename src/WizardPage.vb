Option Explicit On 

Imports System.ComponentModel
Imports System.Windows.Forms

''' <summary>
''' One page of a WizardTemplate: a container for the page's own controls. An interior page is
''' shown under the wizard's header with its captions, an exterior page over the whole area
''' above the buttons. The Has...Button values set the wizard's buttons while the page is shown.
''' </summary>
Public Class WizardPage
    Inherits Panel
    ' Fields
    Private m_PageStyle As PageStyle
    Private m_HeaderCaption As String
    Private m_SubHeaderCaption As String
    Private m_bHasFinishButton As Boolean = True
    Private m_bHasNextButton As Boolean = True
    Private m_bHasPreviousButton As Boolean = True
    Private m_bHasCancelButton As Boolean = True

    ' Raised with the new value when a button setting changes.
    Public Event FinishButtonStateChange(ByVal sender As Object, ByVal bEnabled As Boolean)
    Public Event NextButtonStateChange(ByVal sender As Object, ByVal bEnabled As Boolean)
    Public Event PreviousButtonStateChange(ByVal sender As Object, ByVal bEnabled As Boolean)
    Public Event CancelButtonStateChange(ByVal sender As Object, ByVal bEnabled As Boolean)

    <Category("Appearance")> _
    Public Property PageStyle() As PageStyle
        Get
            Return m_PageStyle
        End Get
        Set(ByVal Value As PageStyle)
            m_PageStyle = Value
        End Set
    End Property

    '		The header title while this interior page is shown.
    <Category("Appearance")> _
    Public Property HeaderCaption() As String
        Get
            Return m_HeaderCaption
        End Get
        Set(ByVal Value As String)
            m_HeaderCaption = Value
        End Set
    End Property

    <Category("Appearance")> _
    Public Property SubHeaderCaption() As String
        Get
            Return m_SubHeaderCaption
        End Get
        Set(ByVal Value As String)
            m_SubHeaderCaption = Value
        End Set
    End Property

    <Category("Behavior")> _
    Public Property HasFinishButton() As Boolean
        Get
            Return m_bHasFinishButton
        End Get
        Set(ByVal Value As Boolean)
            m_bHasFinishButton = Value
            RaiseEvent FinishButtonStateChange(Me, Value)
        End Set
    End Property

    <Category("Behavior")> _
    Public Property HasNextButton() As Boolean
        Get
            Return m_bHasNextButton
        End Get
        Set(ByVal Value As Boolean)
            m_bHasNextButton = Value
            RaiseEvent NextButtonStateChange(Me, Value)
        End Set
    End Property

    <Category("Behavior")> _
    Public Property HasPreviousButton() As Boolean
        Get
            Return m_bHasPreviousButton
        End Get
        Set(ByVal Value As Boolean)
            m_bHasPreviousButton = Value
            RaiseEvent PreviousButtonStateChange(Me, Value)
        End Set
    End Property

    <Category("Behavior")> _
    Public Property HasCancelButton() As Boolean
        Get
            Return m_bHasCancelButton
        End Get
        Set(ByVal Value As Boolean)
            m_bHasCancelButton = Value
            RaiseEvent CancelButtonStateChange(Me, Value)
        End Set
    End Property
End Class 'WizardPage
