Option Explicit On 

Imports System.Windows.Forms.Design

''' <summary>
''' Designer of WizardTemplate: the pages are edited inside the wizard, and the mouse reaches
''' Next and Previous so that the designer can step between pages.
''' </summary>
Friend Class WizardTemplateDesigner
    Inherits ParentControlDesigner

    '		True while the point, in screen coordinates, lies over Next or Previous.
    Protected Overrides Function GetHitTest(ByVal point As Point) As Boolean
        Dim wizard As WizardTemplate = CType(Control, WizardTemplate)
        Return wizard.btnNext.ClientRectangle.Contains(wizard.btnNext.PointToClient(point)) Or _
            wizard.btnPrevious.ClientRectangle.Contains(wizard.btnPrevious.PointToClient(point))
    End Function
End Class 'WizardTemplateDesigner
