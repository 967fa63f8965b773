#Region "Usings"

Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Units

#End Region '"Usings"

Namespace HeatExchange.PinchII.NetworkForm
    ''' <summary>
    ''' A class to represent a <see cref="HeatExchange.Exchanger.Exchanger">Exchanger</see> in a
    ''' <see cref="HeatExchange.PinchII.Model.Network">Network</see>.
    ''' ViewModel MVVM
    ''' </summary>
    ''' <remarks></remarks>
    Public Class ExchangerItemViewModel
        Inherits GalaSoft.MvvmLight.ViewModelBase

#Region "Fields"

        ''' <summary>
        ''' The <see cref="PinchIIUnitManager"/> used in the selected grid/diagram
        ''' </summary>
        ''' <remarks></remarks>
        Private ReadOnly _UnitManager As PinchIIUnitManager

        ''' <summary>
        ''' This field is not checked for Nothing. Every property below reads it, so a Nothing
        ''' diagnosis makes each getter throw NullReferenceException.
        ''' </summary>
        Private ReadOnly _ExchangerDiagnosis As ExchangerDiagnosis

#End Region 'Fields

#Region "Properties"
        ''' <summary>
        ''' Get the cold <see cref="Model.StreamBase">StreamBase</see> of the pinch analysis.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property ColdStream As PinchStream
            Get
                ' Each property reads the diagnosis on every call and raises no change
                ' notification. A bound view therefore does not refresh if the diagnosis changes
                ' afterwards.
                Return _ExchangerDiagnosis.ColdStream
            End Get
        End Property

        ''' <summary>
        ''' Get the cross pinch <see cref="HeatLoad">HeatLoad</see> value.
        ''' </summary>
        ''' <remarks></remarks>
        Public ReadOnly Property CrossPinch As HeatLoad
            Get
                Return _ExchangerDiagnosis.CrossPinch
            End Get
        End Property

        ''' <summary>
        ''' Get the <see cref="HeatLoad">HeatLoad</see> of duty value.
        ''' </summary>
        ''' <remarks></remarks>
        Public ReadOnly Property Duty As HeatLoad
            Get
                Return _ExchangerDiagnosis.Duty
            End Get
        End Property

        ''' <summary>
        ''' Get the hot <see cref="Model.StreamBase">StreamBase</see> of the pinch analysis.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property HotStream As PinchStream
            Get
                Return _ExchangerDiagnosis.HotStream
            End Get
        End Property

        ''' <summary>
        ''' Get the <see cref="Guid">Guid</see> of the <see cref="Model.IExchanger">IExchanger</see>.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property Id As Guid
            Get
                Return _ExchangerDiagnosis.GUID
            End Get
        End Property

        ''' <summary>
        ''' Get the match penalty of the pinch analysis.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property MatchPenalty As HeatLoad
            Get
                Return _ExchangerDiagnosis.MatchPenalty
            End Get
        End Property

        ''' <summary>
        ''' Get the name.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property Name As String
            Get
                Return _ExchangerDiagnosis.Name
            End Get
        End Property

        ''' <summary>
        ''' Get the <see cref="PinchIIUnitManager"/> used in the selected grid/diagram
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property UnitManager As PinchIIUnitManager
            Get
                Return _UnitManager
            End Get

        End Property

#End Region 'Properties

#Region "Constructors"

        ''' <summary>
        ''' Only unitManager is validated. The diagnosis is stored as given and never replaced,
        ''' since the field is ReadOnly.
        ''' </summary>
        Public Sub New(unitManager As PinchIIUnitManager, exchangerDiagnosis As ExchangerDiagnosis)

            If unitManager Is Nothing Then Throw New ArgumentNullException(NameOf(unitManager))
            _UnitManager = unitManager
            _ExchangerDiagnosis = exchangerDiagnosis

        End Sub

#End Region 'Constructors

    End Class
End Namespace
