' Abstract base for stream substances, holding a specific heat Cp and a physical state. Setting Cp
' raises PropertyChanged, and the IDataErrorInfo indexer validates Cp through CpRule. Equality and
' hashing use only Cp and State. Disposal detaches event handlers and disposes Cp. Derived types
' are registered through XmlInclude so XmlSerializer can handle them through this base type.
Imports GalviNor.Units
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.HeatExchange.Stream.ValidationRules
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Substance.SubstancesInventory
Imports GalviNor.Util

Namespace HeatExchange.Stream.Substance
    <Serializable()> _
    <XmlInclude(GetType(LiquidSubstance)), XmlInclude(GetType(GasSubstance)), XmlInclude(GetType(SolidSubstance)), XmlInclude(GetType(GalviNor.Integration.Framework.HeatExchange.Stream.Substance.CustomSubstance)), XmlInclude(GetType(GalviNor.Integration.Framework.HeatExchange.Stream.Substance.EmptySubstance))> _
    <CLSCompliant(True)> _
    Public MustInherit Class ASubstance : Implements ICloneable
        Implements INotifyPropertyChanged, IDataErrorInfo, IDisposable
#Region "     Properties  "

        Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        ''' <summary>
        ''' The setter stores a new SpecificHeat built from value and raises PropertyChanged with
        ''' "Cp".
        ''' </summary>
        Public Property Cp() As SpecificHeat
            Get
                Return Me.mdecCp
            End Get
            Set(ByVal value As SpecificHeat)

                Me.mdecCp = New SpecificHeat(value)

                NotifyPropertyChanged(CP_PROPERTY_NAME)

            End Set
        End Property

        ''' <summary>
        ''' Changing State raises no PropertyChanged event.
        ''' </summary>
        Public Property State() As enumSubstanceState
            Get
                Return Me.menumSubstanceState
            End Get
            Set(ByVal value As enumSubstanceState)
                Me.menumSubstanceState = value
            End Set
        End Property


#End Region

#Region " Constructror "
        ''' <summary>
        ''' Create a new abstract substance
        ''' </summary>
        Public Sub New()
            ' Cp starts at Decimal.MaxValue, which AExistingSubstance marks as an invalid cp;
            ' State starts as Gas.
            Me.mdecCp = New SpecificHeat(Decimal.MaxValue)
            Me.menumSubstanceState = enumSubstanceState.Gas
        End Sub

        ''' <summary>
        ''' Create a new abstract substance
        ''' </summary>
        ''' <param name="Cp">The sustance SpecificHeat</param>
        Public Sub New(ByVal Cp As SpecificHeat)
            ' Runs the default setup first, so State is Gas, then replaces Cp.
            Me.New()
            Me.mdecCp = New SpecificHeat(Cp)
        End Sub

        ''' <summary>
        ''' Only Cp is taken from the source; State stays Gas whatever the source holds.
        ''' </summary>
        Public Sub New(ByVal Substance As ASubstance)
            Me.New(Substance.Cp)
        End Sub


#End Region
#Region "Fields "
        ''' <summary>
        ''' Stops the dispose body from running twice.
        ''' </summary>
        Private disposedValue As Boolean

#End Region

#Region " disposable "
        ''' <summary>
        ''' On the first call with disposing True, handlers are detached and Cp is disposed. The
        ''' first call sets Cp to Nothing in either case, and later calls do nothing.
        ''' </summary>
        Protected Overridable Sub Dispose(disposing As Boolean)
            If Not Me.disposedValue Then
                If disposing Then
                    ' Clearing the event's backing field detaches every subscriber at once.
                    PropertyChangedEvent = Nothing
                    If mdecCp IsNot Nothing Then
                        mdecCp.Dispose()
                    End If
                End If
                mdecCp = Nothing
            End If
            Me.disposedValue = True
        End Sub


#End Region

#Region " Public and Protected Routines "

        ''' <summary>
        ''' Each concrete substance supplies its own copy.
        ''' </summary>
        Public MustOverride Function Clone() As Object Implements System.ICloneable.Clone


#End Region


#Region "Constructors "

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code.  Put disposable code in Dispose(disposing As Boolean) above.
            Dispose(True)
            ' Nothing is left for a finalizer once Dispose has run.
            GC.SuppressFinalize(Me)
        End Sub

#End Region


        Public Overrides Function Equals(ByVal other As Object) As Boolean
            ' TypeOf on Nothing is False, so Nothing is already rejected here.
            If Not TypeOf (other) Is ASubstance Then Return False

            If other Is Nothing Then Return False

            ' other is typed Object, so Cp and State are resolved through late binding at run
            ' time.
            If mdecCp.Equals(other.Cp) = False Then Return False

            If menumSubstanceState.Equals(other.State) = False Then Return False

            Return True
        End Function

        ''' <summary>
        ''' XORs the Cp hash, when Cp is present, with the State hash, matching the members Equals
        ''' compares.
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer
            Dim hash As Integer = 0

            If Me.mdecCp IsNot Nothing Then hash = hash Xor Me.mdecCp.GetHashCode
            hash = hash Xor Me.menumSubstanceState.GetHashCode

            Return hash
        End Function

#Region "fields"
        ''' <summary>
        ''' Protected fields let derived constructors set values directly without raising
        ''' PropertyChanged.
        ''' </summary>
        Protected mdecCp As SpecificHeat
        Protected menumSubstanceState As enumSubstanceState

#End Region

#Region " Constants  "

        Protected Const CP_PROPERTY_NAME As String = "Cp"

#End Region
        Protected Sub NotifyPropertyChanged(ByVal info As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
        End Sub

        ''' <summary>
        ''' No object-level error is reported; validation is per property.
        ''' </summary>
        Public ReadOnly Property [Error]() As String Implements System.ComponentModel.IDataErrorInfo.Error
            Get
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Only Cp has a rule, checked by the CpRule validator; every other property returns
        ''' Nothing.
        ''' </summary>
        Public ReadOnly Property Item(ByVal PropertyName As String) As String Implements System.ComponentModel.IDataErrorInfo.Item
            Get
                Select Case PropertyName

                    Case CP_PROPERTY_NAME
                        Return CpRule.GetValidator().ValidateError(Me)

                End Select

                Return Nothing
            End Get
        End Property

    End Class
End Namespace
