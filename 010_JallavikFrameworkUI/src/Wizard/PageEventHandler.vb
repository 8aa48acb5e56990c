Namespace Wizard

    ''' <summary>
    ''' Represents the method that allows a user to drop the current
    ''' <see cref="WizardPage"/>.
    ''' </summary>
    ''' <param name="sender">
    ''' The <see cref="WizardPage"/> that fired this notification.
    ''' </param>
    ''' <param name="e">
    ''' A <see cref="PageEventArgs"/> object describing the event.
    ''' </param>
    Public Delegate Sub PageEventHandler(sender As Object, e As PageEventArgs)

End Namespace
