' Declares an empty public class named WizardStyles, with no members.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Markup

Public Class WizardStyles

End Class
