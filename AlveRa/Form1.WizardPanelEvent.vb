' Gives the form a WithEvents Contact2 field and a WizardPanelCreated event.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form
    Private WithEvents fmContact As Contact2
    Public Event WizardPanelCreated As WizardPanelCreatedEventHandler
End Class
