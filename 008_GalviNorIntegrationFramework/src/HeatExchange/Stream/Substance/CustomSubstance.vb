' Defines three substance kinds on top of ASubstance. AExistingSubstance is the base for
' predefined substances and requires a Name. EmptySubstance carries a null Cp and shows as empty
' text. CustomSubstance holds a user-editable name, Cp and state. Only CustomSubstance adds its
' name to equality and hashing; the other two use the Cp-and-State comparison from ASubstance.
Option Strict On
Imports GalviNor.Units
Imports System.Xml.Serialization
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Substance.SubstancesInventory

Namespace HeatExchange.Stream.Substance

#Region " Substance Base Derivations "

    'Existing substances use this class as base
    Public MustInherit Class AExistingSubstance : Inherits ASubstance

#Region " Constructors "

        ''' <summary>
        ''' Repeats the base defaults of an invalid Cp and the Gas state.
        ''' </summary>
        Public Sub New()
            MyBase.New()

            'Initialize with invalid cp
            Me.mdecCp = New SpecificHeat(Decimal.MaxValue)
            Me.menumSubstanceState = enumSubstanceState.Gas

        End Sub

        Public Sub New(ByVal Cp As SpecificHeat)
            Me.New()

            Me.mdecCp = New SpecificHeat(Cp)

        End Sub
        ''' <summary>
        ''' Copies only Cp; State stays Gas.
        ''' </summary>
        Public Sub New(ByVal Substance As AExistingSubstance)
            Me.New(Substance.Cp)
        End Sub

#End Region

#Region " Public Routines "
        Public Overrides Function ToString() As String
            ' The text shown for a predefined substance is its Name.
            Return Me.Name()
        End Function
#End Region

#Region " Shared Routines "


#End Region

#Region " Protected Routines "

        ''' <summary>
        ''' The base call disposes Cp and sets it to Nothing on its first run, so the check below
        ''' then finds Nothing. On later calls the base does nothing, but this override still clears
        ''' mdecCp.
        ''' </summary>
        Protected Overrides Sub Dispose(disposing As Boolean)
            MyBase.Dispose(disposing)
            If disposing Then
                If mdecCp IsNot Nothing Then
                    mdecCp.Dispose()
                End If
            End If
            mdecCp = Nothing
        End Sub

        ''' <summary>
        ''' Each predefined substance supplies its own name.
        ''' </summary>
        Public MustOverride ReadOnly Property Name() As String

#End Region

    End Class

    'Empty substance - NO CP 
    Public Class EmptySubstance : Inherits ASubstance

#Region " Constructors "

        Public Sub New()
            MyBase.New()

            ' SpecificHeat.Null replaces the Decimal.MaxValue Cp set by the base constructor.
            Me.mdecCp = SpecificHeat.Null
            Me.menumSubstanceState = enumSubstanceState.Gas
        End Sub
#End Region

#Region " Public  Methods "
        Public Overrides Function Clone() As Object
            ' Returns a fresh instance, so a State changed after construction is not carried over.
            Return New EmptySubstance()
        End Function
        Public Overrides Function ToString() As String
            ' Shows as empty text.
            Return ""
        End Function
#End Region

    End Class

    'Custom substance options
    Public Class CustomSubstance : Inherits ASubstance


#Region "Fields"
        ''' <summary>
        ''' Starts as an empty string so Equals and GetHashCode on a default instance have a string
        ''' to work on.
        ''' </summary>
        Protected mstrName As String = ""
#End Region

#Region " Properties "
        ''' <summary>
        ''' Setting Name raises PropertyChanged with "Name".
        ''' </summary>
        Public Property Name() As String
            Get
                Return Me.mstrName
            End Get
            Set(ByVal value As String)

                Me.mstrName = value

                NotifyPropertyChanged("Name")

            End Set
        End Property
#End Region

#Region " Constructors  "

        Public Sub New()
            ' Keeps the base defaults: an invalid Cp, Gas and an empty name.
            MyBase.new()

        End Sub
        ''' <summary>
        ''' Fields are set directly, so construction raises no PropertyChanged events.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal Cp As SpecificHeat, ByVal State As enumSubstanceState)
            Me.New()

            Me.mdecCp = New SpecificHeat(Cp)
            Me.mstrName = Name
            Me.menumSubstanceState = State

        End Sub
        Public Sub New(ByVal Substance As CustomSubstance)
            ' Copies name, Cp and state through the full constructor.
            Me.New(Substance.Name, Substance.Cp, Substance.State)
        End Sub


#End Region

#Region " Methods "

        Public Overrides Function Clone() As Object
            Return New CustomSubstance(Me)
        End Function

        ''' <summary>
        ''' Anything that is not a CustomSubstance is unequal, even with the same Cp and state.
        ''' Names are compared with String.Equals, which is ordinal and case-sensitive, before the
        ''' base compares Cp and State.
        ''' </summary>
        Public Overrides Function Equals(ByVal other As Object) As Boolean
            If Not TypeOf (other) Is CustomSubstance Then Return False

            Dim OtherSubstance As CustomSubstance = CType(other, CustomSubstance)

            If mstrName.Equals(OtherSubstance.Name) = False Then Return False

            Return MyBase.Equals(other)
        End Function

        Public Overrides Function GetHashCode() As Integer

            ' The name hash is XORed onto the base hash so hashing covers the same members as
            ' Equals.
            Dim hash As Integer = MyBase.GetHashCode()

            hash = hash Xor Me.mstrName.GetHashCode
            Return hash

        End Function

        Public Overrides Function ToString() As String
            ' The text shown for a custom substance is its user-given name.
            Return Me.Name()
        End Function


#End Region

    End Class


#End Region
End Namespace
