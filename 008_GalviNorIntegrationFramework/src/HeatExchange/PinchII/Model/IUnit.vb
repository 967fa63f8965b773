Imports System.ComponentModel
Imports GalviNor.Units

Namespace HeatExchange.PinchII.Model
    ''' <summary>
    ''' Duty, CrossPinch and MatchPenalty are HeatLoad values.
    ''' </summary>
    Public Interface IUnit
        Inherits INetworkItem, INotifyPropertyChanged, IWasRetrofitted

        Property Comment As String
        Property CrossPinch As HeatLoad
        Property Duty As HeatLoad

        ''' <summary>
        ''' fix the target temperature of the cold stream that pass through an exchanger
        ''' </summary>
        ''' <remarks></remarks>
        Property FixColdTin As Boolean
        ''' <summary>
        ''' Counterpart of FixColdTin for the cold stream's Tout.
        ''' </summary>
        Property FixColdTout As Boolean

        ''' <summary>
        '''  fix the target temperature of the hot stream that pass through an exchanger
        ''' </summary>
        ''' <remarks></remarks>
        Property FixHotTin As Boolean
        ''' <summary>
        ''' Counterpart of FixHotTin for the hot stream's Tout.
        ''' </summary>
        Property FixHotTout As Boolean

        ''' <summary>
        ''' Read-only, so a unit's type is fixed by its implementing class.
        ''' </summary>
        ReadOnly Property UnitType As UnitType

        Property MatchPenalty As HeatLoad

    End Interface
End Namespace
