Imports System.Windows.Forms
Imports MivaVik

' Hosts a three-page WizardTemplate on a form and writes each step to the console.
Module Program
    ''' <summary>
    ''' WithEvents lets the Handles clauses below attach to the wizard's events.
    ''' </summary>
    Private WithEvents wizard As WizardTemplate
    Private form As Form

    Sub Main()
        form = New Form
        form.Text = "MivaVik example"
        form.ClientSize = New Drawing.Size(472, 256)
        wizard = New WizardTemplate
        ' Fill makes the wizard follow the form's 472x256 client area, the same size the layout
        ' tests check against.
        wizard.Dock = DockStyle.Fill

        Dim welcome As New WizardPage
        welcome.PageStyle = PageStyle.eWPS_Exterior
        Dim label As New Label
        label.Text = "Welcome. Press Next to begin."
        label.AutoSize = True
        welcome.Controls.Add(label)

        Dim details As New WizardPage
        details.HeaderCaption = "Details"
        details.SubHeaderCaption = "Tell us a little more."
        details.HasFinishButton = False

        Dim done As New WizardPage
        done.HeaderCaption = "Done"
        done.SubHeaderCaption = "Press Finish to close."
        done.HasNextButton = False

        ' Pages are stepped through in the order they are added, so welcome comes first, and Next
        ' goes to Details and then Done.
        wizard.Pages.Add(welcome)
        wizard.Pages.Add(details)
        wizard.Pages.Add(done)
        form.Controls.Add(wizard)
        Application.Run(form)
    End Sub

    ''' <summary>
    ''' NextWizPanel is the page being moved to, so stepping from welcome prints "Next: Details" and
    ''' then "Next: Done".
    ''' </summary>
    Private Sub wizard_OnMoveNext(ByVal NextWizPanel As WizardPage) Handles wizard.OnMoveNext
        Console.WriteLine("Next: " & NextWizPanel.HeaderCaption)
    End Sub

    Private Sub wizard_FinishClick() Handles wizard.FinishClick
        Console.WriteLine("Finish")
        ' Closing the form ends Application.Run and so Main; the Cancel handler ends it the same
        ' way.
        form.Close()
    End Sub

    Private Sub wizard_CancelClick() Handles wizard.CancelClick
        Console.WriteLine("Cancel")
        form.Close()
    End Sub
End Module
