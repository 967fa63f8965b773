' Shows an AbstractLineNode together with a combo box of units. Setting Node calls OnNodeChanged,
' which refills cboUnit. A measure node lists all its units and selects its current unit, or the
' first one. A string node shows its single unit. A flag is set while the list is refilled, so
' selection changes raised during the refill are not written back. When the user picks a unit on a
' measure node, the unit is stored on the node and Node is replaced by a new MeasureLineNode built
' from it.
Imports System.Windows
Imports GalviNor.Units

Namespace BaseFramework.CustomControl.Wpf

    Partial Public Class LineNode

        Public Shared ReadOnly NodeProperty As DependencyProperty _
        = DependencyProperty.Register("Node", GetType(AbstractLineNode), GetType(LineNode), _
        New FrameworkPropertyMetadata(Nothing, FrameworkPropertyMetadataOptions.AffectsArrange, New PropertyChangedCallback(AddressOf OnNodeChanged)))

        ''' <summary>
        ''' True only while PopulateUnitList is filling cboUnit. OnUnitsSelectionChanged checks it
        ''' to ignore the selections that filling causes.
        ''' </summary>
        Private mboolIsPopulatingUnits As Boolean = False

#Region " Instance Properties "
        Public Property Node As AbstractLineNode
            Get
                Return GetValue(NodeProperty)
            End Get
            Set(ByVal value As AbstractLineNode)
                SetValue(NodeProperty, value)
            End Set
        End Property

#End Region

        Public Sub New()

            ' Cet appel est requis par le concepteur.
            InitializeComponent()

            ' Ajoutez les initialisations situées après l'appel InitializeComponent().

        End Sub

#Region " Private Helper "

        Private Sub PopulateUnitList()
            If Me.Node Is Nothing Then Return

            If TypeOf Me.Node Is MeasureLineNode Then
                ' A missing or empty units list leaves the combo's previous items and selection in
                ' place.
                If CType(Me.Node, MeasureLineNode).UnitsList Is Nothing Then Return
                If CType(Me.Node, MeasureLineNode).UnitsList.Count <= 0 Then Return

                Me.mboolIsPopulatingUnits = True

                cboUnit.Items.Clear()
                cboUnit.Tag = CType(Me.Node, MeasureLineNode).Tag
                For Each unit As AUnit In CType(Me.Node, MeasureLineNode).UnitsList
                    cboUnit.Items.Add(unit)
                Next

                If CType(Me.Node, MeasureLineNode).Unit Is Nothing Then
                    ' For example, with no current unit and a list [a, b], a is selected.
                    cboUnit.SelectedItem = CType(Me.Node, MeasureLineNode).UnitsList.Item(0)
                Else
                    cboUnit.SelectedItem = CType(Me.Node, MeasureLineNode).Unit
                End If

                Me.mboolIsPopulatingUnits = False
            ElseIf TypeOf Me.Node Is StringLineNode Then
                Me.mboolIsPopulatingUnits = True

                cboUnit.Items.Clear()
                cboUnit.Items.Add(CType(Me.Node, StringLineNode).Unit)
                ' A string node always shows exactly one entry, its unit, which is selected.
                cboUnit.SelectedIndex = 0

                Me.mboolIsPopulatingUnits = False

            Else

                ' Other node types leave the combo untouched.
                Return

            End If
        End Sub


#End Region

#Region " Implementation "
        Protected Shared Sub OnNodeChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
            CType(d, LineNode).PopulateUnitList()
        End Sub


        Protected Sub OnUnitsSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs)
            If Me.mboolIsPopulatingUnits Then Return
            If TypeOf Me.Node Is MeasureLineNode Then
                CType(Me.Node, MeasureLineNode).Unit = CType(cboUnit.SelectedItem, AUnit)
                ' Assigning Node runs OnNodeChanged when the property system sees the new instance
                ' as a different value. That refills the list with the flag set.
                Me.Node = New MeasureLineNode(CType(Me.Node, MeasureLineNode))
            End If

        End Sub
#End Region

    End Class

End Namespace
