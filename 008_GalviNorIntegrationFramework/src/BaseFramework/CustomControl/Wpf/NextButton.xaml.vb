Imports System.Windows

Namespace BaseFramework.CustomControl.Wpf

    ''' <summary>
    ''' Button subclass whose look comes from its XAML; it adds no behaviour.
    ''' </summary>
    Public Class NextButton : Inherits Controls.Button

        Public Sub New()

            ' Cet appel est requis par le concepteur.
            InitializeComponent()

            ' Ajoutez les initialisations situées après l'appel InitializeComponent().

        End Sub

    End Class

End Namespace
