' Pairs a curve name with a color string for one legend entry. The constructor stores the name,
' then SetImage picks the color by comparing that name with localized curve titles. Both
' properties raise PropertyChanged so a bound view updates.
#Region "Usings"

Imports GalviNor.Integration.LanguageResources

#End Region '"Usings"

Namespace HeatExchange.PinchII.NetworkForm
    ''' <summary>
    ''' A class to represent a curve's legend.
    ''' ViewModel MVVM
    ''' </summary>
    ''' <remarks></remarks>
    Public Class LegendItemViewModel
        Inherits GalaSoft.MvvmLight.ViewModelBase

#Region "States IDs"

        ''' <summary>
        ''' Resource IDs of the recognized curve titles. SetImage compares the legend name against
        ''' their default-language text: hot titles map to Red, cold titles to Blue, and grand
        ''' composite and pinch location to DarkViolet.
        ''' </summary>
        Private Const STR_COLD_COMPOSITE As Integer = 7012
        Private Const STR_RANGE_COLD As Integer = 7000017
        Private Const STR_GRAND_COMPOSITE As Integer = 7000002
        Private Const STR_PINCH_LOCATION As Integer = 7013
        Private Const STR_HOT_COMPOSITE As Integer = 7011
        Private Const STR_RANGE_HOT As Integer = 7000016

#End Region 'States IDs


#Region "Fields"

        Private _Color As String
        Private _Name As String

#End Region 'Fields


#Region "Properties"

        Public Property Color() As String
            Get
                Return _Color
            End Get
            Set(value As String)
                _Color = value
                RaisePropertyChanged("Color")
            End Set
        End Property

        Public Property Name() As String
            Get
                Return _Name
            End Get
            Set(value As String)
                _Name = value
                RaisePropertyChanged("Name")
            End Set
        End Property

#End Region 'Properties

#Region "Constructors"

        Public Sub New(pName As String)
            Name = pName
            SetImage()
        End Sub

#End Region 'Constructors

#Region "Methods"

        ''' <summary>
        ''' Defines a color following the type of curve.
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub SetImage()
            ' The comparison is exact and case-sensitive, using String.Equals, and a Nothing name
            ' passed to the constructor fails here with a NullReferenceException. Example: a name
            ' equal to the text of ID 7000002 takes the third branch and gets DarkViolet.
            If Name.Equals(ResourcesUtil.GetString(STR_HOT_COMPOSITE, LanguageSelection.Default)) Or Name.Equals(ResourcesUtil.GetString(STR_RANGE_HOT, LanguageSelection.Default)) Then
                Me.Color = "Red"

            ElseIf Name.Equals(ResourcesUtil.GetString(STR_COLD_COMPOSITE, LanguageSelection.Default)) Or Name.Equals(ResourcesUtil.GetString(STR_RANGE_COLD, LanguageSelection.Default)) Then
                Me.Color = "Blue"

            ElseIf Name.Equals(ResourcesUtil.GetString(STR_GRAND_COMPOSITE, LanguageSelection.Default)) Or Name.Equals(ResourcesUtil.GetString(STR_PINCH_LOCATION, LanguageSelection.Default)) Then
                Me.Color = "DarkViolet"

            Else
                Me.Color = "Black"
                ' An unrecognized name is replaced by this message, so the legend shows the
                ' problem instead of the curve name.
                Me.Name = "-ERROR the legend doesn't recognize a new curve type-"

            End If
        End Sub


#End Region 'Methods

    End Class
End Namespace
