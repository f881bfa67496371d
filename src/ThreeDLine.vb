Option Explicit On 
Option Strict On

Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

''' <summary>
''' Draws the heading, then a 3D line after it, only while text width plus Spacing stays under
''' the control width.
''' </summary>
Friend Class ThreeDLine
    Inherits UserControl
    ' Fields
    Private m_iSpacing As Integer
    Private m_borderStyle As Border3DStyle = Border3DStyle.Etched


    '		Default constructor.
    Public Sub New()
        MyBase.New
        InitializeComponent()
        'set DoubleBuffered style 
        Me.SetStyle(ControlStyles.DoubleBuffer Or ControlStyles.SupportsTransparentBackColor Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.ResizeRedraw, True)
        UpdateStyles()
    End Sub 'New

    '		The user-assigned text for the line.
    <Category("Appearance")> _
    Public Property HeaderText() As String
        Get
            Return Text
        End Get

        Set
            Text = value
            Invalidate()
        End Set
    End Property

    '		The Border3DStyle value which specifies the style of the 3D line.
    <Category("Appearance")> _
    Public Property LineStyle() As Border3DStyle
        Get
            Return m_borderStyle
        End Get

        Set
            If value <> m_borderStyle Then
                m_borderStyle = value
                Invalidate()
            End If
        End Set
    End Property

    '		The spacing between text and 3D line.
    <Category("Appearance")> _
    Public Property Spacing() As Integer
        Get
            Return m_iSpacing
        End Get
        Set
            ' Repaint only on a real change.
            If value <> m_iSpacing Then
                m_iSpacing = value
                Invalidate()
            End If
        End Set
    End Property

    '		Standard OnPaint used here to draw the line. 
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim g As Graphics = e.Graphics
        Dim fnt As Font = Font
        Dim brush As Brush = New SolidBrush(ForeColor)
        Dim format As StringFormat = StringFormat.GenericTypographic
        ' first measure the text
        Dim size As SizeF = g.MeasureString(Text, fnt, Width)
        ' draw the header text.
        g.DrawString(Text, fnt, brush, 0, 0, format)
        brush.Dispose()
        ' if the text width plus spacing is less than the width then
        If (size.Width + Spacing) < Width Then
            ' Draw the line according to the spacing and text width.
            Dim pt As Point
            ' The line starts right after the measured text plus the gap; a width of 40.4 with
            ' Spacing 6 gives x = 46.
            pt.X = CType((size.Width + Spacing), Integer)
            ' CLng rounds the text height before halving, so the line sits at mid-height of
            ' the heading; a height of 15.6 gives 16 \ 2 = 8.
            pt.Y = CType((CLng(size.Height) \ 2), Integer)
            ' The line runs from that point to the right edge. Only the top side is drawn, so
            ' the height of 5 just bounds it.
            ControlPaint.DrawBorder3D(g, pt.X, pt.Y, Width - pt.X, 5, m_borderStyle, Border3DSide.Top)
        End If
    End Sub 'OnPaint


End Class 'ThreeDLine
