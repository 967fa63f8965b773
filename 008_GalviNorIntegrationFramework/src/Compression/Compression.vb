' Models one compressor stage as serializable compression equipment that holds temperatures,
' pressures, powers, heat loads, oil quantities and an efficiency, and adds two collection types.
' A new stage starts with most numeric values at Decimal.MaxValue. AreInputValid then checks every
' listed value through the validation helpers. The copy constructor and Clone build a new stage
' from an existing one, and Equals and GetHashCode work field by field. CompressorStageSortedList
' keys stages by integer and copies each through the stage copy constructor, while Compressors
' copies its Compressor items one by one.
Imports System.Xml.Serialization
Imports GalviNor.Integration.Framework.Validation
Imports GalviNor.Util
Imports Util = GalviNor.Util.UtilModule
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.LanguageResources.ResourcesUtil

Namespace Compression

#Region "Stage Compressor"
    ''' <summary>
    ''' The XmlType attribute fixes the XML type name as CompressorStage, so serialized output uses
    ''' that name whatever the .NET namespace is.
    ''' </summary>
    <Serializable()> _
    <XmlType("CompressorStage")> _
    Public Class CompressorStage
        Inherits CompressionEquipment
#Region "Attributes"
        ''' <summary>
        ''' Cleared to an empty string when a stage is copied with copyReferences set to False, so
        ''' only copies that keep references carry the cooling system link.
        ''' </summary>
        Private mstrCoolingSystemName As String
        Private menumCoolingType As Parser.enumCoolingType
        Private mdblTinCoolingStage As Decimal
        ''' <summary>
        ''' Four of these fields are unit-typed (Temperature, HeatLoad, MassFlow) rather than
        ''' Decimal, so validation, hashing and copying treat them separately from the plain Decimal
        ''' values.
        ''' </summary>
        Private mdblToutCoolingStage As Temperature
        Private mdblTin As Decimal
        Private mdblToutFullLoad As Decimal
        Private mdblToutPartLoad As Temperature
        Private mdblPin As Decimal
        Private mdblPout As Decimal
        Private mdblP_ratio_per_stage As Decimal
        Private mdblPowerAverageLoad As Decimal
        Private mdblPowerFullLoad As Decimal
        Private mdblPowerMechanicalLosses As Decimal
        Private mdblPowerFullLoadMechanicalLosses As Decimal
        Private mdblQOilAverageLoad As Decimal
        Private mdblQOilFullLoad As Decimal
        Private mdblQAirAverageLoad As HeatLoad
        Private mdblQAirFullLoad As Decimal
        Private mdblOil_Masse As Decimal
        Private mdblOil_Volume As Decimal
        Private mdblCoolingWaterAirFlowRate As MassFlow
        Private mdblAdiabatic_efficiency As Decimal
        Private mdblPowerUsageIdealCompressor As Decimal
#End Region
#Region "Properties"
        Public Property CoolingSystemName As String
            Get
                Return mstrCoolingSystemName
            End Get
            Set(value As String)
                mstrCoolingSystemName = value
            End Set
        End Property
        Public Property CoolingType As Parser.enumCoolingType
            Get
                Return menumCoolingType
            End Get
            Set(value As Parser.enumCoolingType)
                menumCoolingType = value
            End Set
        End Property
        Public Property TinCoolingStage As Decimal
            Get
                Return mdblTinCoolingStage
            End Get
            Set(value As Decimal)
                mdblTinCoolingStage = value
            End Set
        End Property
        Public Property ToutCoolingStage As Temperature
            Get
                Return mdblToutCoolingStage
            End Get
            Set(value As Temperature)
                mdblToutCoolingStage = value
            End Set
        End Property
        Public Property Tin As Decimal
            Get
                Return mdblTin
            End Get
            Set(value As Decimal)
                mdblTin = value
            End Set
        End Property
        Public Property ToutFullLoad As Decimal
            Get
                Return mdblToutFullLoad
            End Get
            Set(value As Decimal)
                mdblToutFullLoad = value
            End Set
        End Property
        Public Property ToutPartLoad As Temperature
            Get
                Return mdblToutPartLoad
            End Get
            Set(value As Temperature)
                mdblToutPartLoad = value
            End Set
        End Property
        Public Property Pin As Decimal
            Get
                Return mdblPin
            End Get
            Set(value As Decimal)
                mdblPin = value
            End Set
        End Property
        Public Property Pout As Decimal
            Get
                Return mdblPout
            End Get
            Set(value As Decimal)
                mdblPout = value
            End Set
        End Property
        Public Property P_ratio_per_stage As Decimal
            Get
                Return mdblP_ratio_per_stage
            End Get
            Set(value As Decimal)
                mdblP_ratio_per_stage = value
            End Set
        End Property
        Public Property PowerAverageLoad As Decimal
            Get
                Return mdblPowerAverageLoad
            End Get
            Set(value As Decimal)
                mdblPowerAverageLoad = value
            End Set
        End Property
        Public Property PowerFullLoad As Decimal
            Get
                Return mdblPowerFullLoad
            End Get
            Set(value As Decimal)
                mdblPowerFullLoad = value
            End Set
        End Property
        Public Property PowerMechanicalLosses As Decimal
            Get
                Return mdblPowerMechanicalLosses
            End Get
            Set(value As Decimal)
                mdblPowerMechanicalLosses = value
            End Set
        End Property
        Public Property PowerFullLoadMechanicalLosses As Decimal
            Get
                Return mdblPowerFullLoadMechanicalLosses
            End Get
            Set(value As Decimal)
                mdblPowerFullLoadMechanicalLosses = value
            End Set
        End Property
        Public Property QOilAverageLoad As Decimal
            Get
                Return mdblQOilAverageLoad
            End Get
            Set(value As Decimal)
                mdblQOilAverageLoad = value
            End Set
        End Property
        Public Property QOilFullLoad As Decimal
            Get
                Return mdblQOilFullLoad
            End Get
            Set(value As Decimal)
                mdblQOilFullLoad = value
            End Set
        End Property
        Public Property QAirAverageLoad As HeatLoad
            Get
                Return mdblQAirAverageLoad
            End Get
            Set(value As HeatLoad)
                mdblQAirAverageLoad = value
            End Set
        End Property
        Public Property QAirFullLoad As Decimal
            Get
                Return mdblQAirFullLoad
            End Get
            Set(value As Decimal)
                mdblQAirFullLoad = value
            End Set
        End Property
        Public Property Oil_Masse As Decimal
            Get
                Return mdblOil_Masse
            End Get
            Set(value As Decimal)
                mdblOil_Masse = value
            End Set
        End Property
        Public Property Oil_Volume As Decimal
            Get
                Return mdblOil_Volume
            End Get
            Set(value As Decimal)
                mdblOil_Volume = value
            End Set
        End Property
        Public Property CoolingWaterAirFlowRate As MassFlow
            Get
                Return mdblCoolingWaterAirFlowRate
            End Get
            Set(value As MassFlow)
                mdblCoolingWaterAirFlowRate = value
            End Set
        End Property
        Public Property Adiabatic_efficiency As Decimal
            Get
                Return mdblAdiabatic_efficiency
            End Get
            Set(value As Decimal)
                mdblAdiabatic_efficiency = value
            End Set
        End Property
        Public Property PowerUsageIdealCompressor As Decimal
            Get
                Return mdblPowerUsageIdealCompressor
            End Get
            Set(value As Decimal)
                mdblPowerUsageIdealCompressor = value
            End Set
        End Property
#End Region
#Region "Constructor/Destructor"
        Public Sub New()
            menumCoolingType = Parser.enumCoolingType.Air
            mstrCoolingSystemName = ""
            ' This later assignment overrides the Air set just above, so a new stage ends with
            ' Water as its cooling type.
            menumCoolingType = Parser.enumCoolingType.Water
            ' The cooling stage inlet is a bare Decimal of 5 with no unit, while the outlet is
            ' built as a Temperature of 30 with its unit given as Celsius.
            mdblTinCoolingStage = 5
            mdblToutCoolingStage = New Temperature(30, Temperature.Unit.Celsius)
            ' From here on, every plain Decimal value starts at Decimal.MaxValue, and the
            ' unit-typed ones are built from Decimal.MaxValue through their single-argument
            ' constructors.
            mdblTin = Decimal.MaxValue
            mdblToutFullLoad = Decimal.MaxValue
            mdblToutPartLoad = New Temperature(Decimal.MaxValue)
            mdblPin = Decimal.MaxValue
            mdblPout = Decimal.MaxValue
            mdblP_ratio_per_stage = Decimal.MaxValue
            mdblPowerAverageLoad = Decimal.MaxValue
            mdblPowerFullLoad = Decimal.MaxValue
            mdblPowerMechanicalLosses = Decimal.MaxValue
            mdblPowerFullLoadMechanicalLosses = Decimal.MaxValue
            mdblQOilAverageLoad = Decimal.MaxValue
            mdblQOilFullLoad = Decimal.MaxValue
            mdblQAirAverageLoad = New HeatLoad(Decimal.MaxValue)
            mdblQAirFullLoad = Decimal.MaxValue
            mdblOil_Masse = Decimal.MaxValue
            mdblOil_Volume = Decimal.MaxValue
            mdblCoolingWaterAirFlowRate = New MassFlow(Decimal.MaxValue)
            mdblAdiabatic_efficiency = Decimal.MaxValue
            mdblPowerUsageIdealCompressor = Decimal.MaxValue
            ' Set last so the base equipment reports this object as a COMPRESSOR_STAGE.
            Me.EquipmentType = BaseEquipmentType.COMPRESSOR_STAGE
        End Sub
        ''' <summary>
        ''' With copyReferences False, the copy keeps every value except the cooling system name,
        ''' which becomes an empty string. The name is copied from obj, and EquipmentType is set
        ''' again at the end.
        ''' </summary>
        Public Sub New(obj As CompressorStage, Optional copyReferences As Boolean = True)
            menumCoolingType = Parser.enumCoolingType.Air
            Me.Name = obj.Name
            If copyReferences Then
                mstrCoolingSystemName = obj.CoolingSystemName
            Else : mstrCoolingSystemName = ""
            End If
            menumCoolingType = obj.CoolingType
            mdblTinCoolingStage = obj.TinCoolingStage
            ' ToutCoolingStage goes through the Temperature copy constructor, while ToutPartLoad,
            ' QAirAverageLoad and CoolingWaterAirFlowRate below are assigned from obj as they are.
            mdblToutCoolingStage = New Temperature(obj.ToutCoolingStage)
            mdblTin = obj.Tin
            mdblToutFullLoad = obj.ToutFullLoad
            mdblToutPartLoad = obj.ToutPartLoad
            mdblPin = obj.Pin
            mdblPout = obj.Pout
            mdblP_ratio_per_stage = obj.P_ratio_per_stage
            mdblPowerAverageLoad = obj.PowerAverageLoad
            mdblPowerFullLoad = obj.PowerFullLoad
            mdblPowerMechanicalLosses = obj.PowerMechanicalLosses
            mdblPowerFullLoadMechanicalLosses = obj.PowerFullLoadMechanicalLosses
            mdblQOilAverageLoad = obj.QOilAverageLoad
            mdblQOilFullLoad = obj.QOilFullLoad
            mdblQAirAverageLoad = obj.QAirAverageLoad
            mdblQAirFullLoad = obj.QAirFullLoad
            mdblOil_Masse = obj.Oil_Masse
            mdblOil_Volume = obj.Oil_Volume
            mdblCoolingWaterAirFlowRate = obj.CoolingWaterAirFlowRate
            mdblAdiabatic_efficiency = obj.Adiabatic_efficiency
            mdblPowerUsageIdealCompressor = obj.PowerUsageIdealCompressor
            Me.EquipmentType = BaseEquipmentType.COMPRESSOR_STAGE
        End Sub
#End Region

#Region "Functions"
        ''' <summary>
        ''' Recovers a compressor name from a stage name by removing one known suffix. Only the
        ''' first matching case runs, in this order: the literal " (Aftercooler)" text, the English
        ''' text of resource 910, then a cut at the last opening parenthesis when the English text
        ''' of resource 3117 is present.
        ''' </summary>
        Public Function ExtractCompressorName(str As String) As String
            ' Nothing or an empty name yields an empty string instead of an error.
            If IsNullOrEmptyString(str) Then Return ""

            ' Replace removes every occurrence of the suffix, not only one at the end.
            If (str.Contains(" (Aftercooler)")) Then
                str = str.Replace(" (Aftercooler)", "") 'Remove suffix
            ElseIf str.Contains(GetString(910, LanguageSelection.ENGLISH)) Then
                str = str.Replace(GetString(910, LanguageSelection.ENGLISH), "")
            ElseIf str.Contains(GetString(3117, LanguageSelection.ENGLISH)) Then
                'Find ( before
                Dim startIndex As String = -1

                ' Scans backward, so the last "(" in the name is found. For "Comp A (xyz)" that is
                ' index 7.
                For i As Integer = str.Length - 1 To 0 Step -1
                    If str(i) = "(" Then
                        startIndex = i
                        Exit For
                    End If
                Next

                ' The resource text matched but no parenthesis was found, so no name can be cut
                ' out and an empty string is returned.
                If startIndex = -1 Then
                    Return ""
                End If
                ' Stepping back one also removes the character before "(". For "Comp A (xyz)", the
                ' start becomes 6 and Remove(6, 12 - 6) leaves "Comp A".
                startIndex -= 1
                str = str.Remove(startIndex, str.Length - startIndex)

            End If
            ' A name that matched none of the three cases comes back unchanged.
            Return str
        End Function
        ''' <summary>
        ''' Applies ExtractCompressorName to this stage's own Name. With no As clause, the result
        ''' reaches callers typed as Object.
        ''' </summary>
        Public Function CompressorName()
            Return ExtractCompressorName(Name)
        End Function
        ''' <summary>
        ''' Combines the base hash with the hash of every field in this class by Xor.
        ''' CoolingSystemName must not be Nothing here, because its GetHashCode is called directly;
        ''' both constructors set it to a string.
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer
            Return MyBase.GetHashCode() Xor
                mstrCoolingSystemName.GetHashCode() Xor
                menumCoolingType.GetHashCode() Xor
                mdblTinCoolingStage.GetHashCode() Xor
                mdblToutCoolingStage.GetHashCode() Xor
                mdblTin.GetHashCode() Xor
                mdblToutFullLoad.GetHashCode() Xor
                mdblToutPartLoad.GetHashCode() Xor
                mdblPin.GetHashCode() Xor
                mdblPout.GetHashCode() Xor
                mdblP_ratio_per_stage.GetHashCode() Xor
                mdblPowerAverageLoad.GetHashCode() Xor
                mdblPowerFullLoad.GetHashCode() Xor
                mdblPowerMechanicalLosses.GetHashCode() Xor
                mdblPowerFullLoadMechanicalLosses.GetHashCode() Xor
                mdblQOilAverageLoad.GetHashCode() Xor
                mdblQOilFullLoad.GetHashCode() Xor
                mdblQAirAverageLoad.GetHashCode() Xor
                mdblQAirFullLoad.GetHashCode() Xor
                mdblOil_Masse.GetHashCode() Xor
                mdblOil_Volume.GetHashCode() Xor
                mdblAdiabatic_efficiency.GetHashCode() Xor
                mdblPowerUsageIdealCompressor.GetHashCode() Xor
                mdblCoolingWaterAirFlowRate.GetHashCode()
        End Function
        ''' <summary>
        ''' Any object that is not a CompressorStage, Nothing included, gives False. Only the fields
        ''' declared in this class are compared, one after another, and the first difference returns
        ''' False.
        ''' </summary>
        Public Overrides Function Equals(other As Object) As Boolean
            If Not TypeOf other Is CompressorStage Then
                Return False
            End If
            Dim o As CompressorStage = DirectCast(other, CompressorStage)
            ' Object.Equals is used for the name so that two Nothing names count as equal without
            ' throwing.
            If Not Object.Equals(mstrCoolingSystemName, o.CoolingSystemName) Then
                Return False
            ElseIf Not Object.Equals(menumCoolingType, o.CoolingType) Then
                Return False
            ElseIf Not mdblTinCoolingStage.Equals(o.TinCoolingStage) Then
                Return False
            ElseIf Not mdblToutCoolingStage.Equals(o.ToutCoolingStage) Then
                Return False
            ElseIf Not mdblTin.Equals(o.Tin) Then
                Return False
            ElseIf Not mdblToutFullLoad.Equals(o.ToutFullLoad) Then
                Return False
            ElseIf Not mdblToutPartLoad.Equals(o.ToutPartLoad) Then
                Return False
            ElseIf Not mdblPin.Equals(o.Pin) Then
                Return False
            ElseIf Not mdblPout.Equals(o.Pout) Then
                Return False
            ElseIf Not mdblP_ratio_per_stage.Equals(o.P_ratio_per_stage) Then
                Return False
            ElseIf Not mdblPowerAverageLoad.Equals(o.PowerAverageLoad) Then
                Return False
            ElseIf Not mdblPowerFullLoad.Equals(o.PowerFullLoad) Then
                Return False
            ElseIf Not mdblPowerMechanicalLosses.Equals(o.PowerMechanicalLosses) Then
                Return False
            ElseIf Not mdblPowerFullLoadMechanicalLosses.Equals(o.PowerFullLoadMechanicalLosses) Then
                Return False
            ElseIf Not mdblQOilAverageLoad.Equals(o.QOilAverageLoad) Then
                Return False
            ElseIf Not mdblQOilFullLoad.Equals(o.QOilFullLoad) Then
                Return False
            ElseIf Not mdblQAirAverageLoad.Equals(o.QAirAverageLoad) Then
                Return False
            ElseIf Not mdblQAirFullLoad.Equals(o.QAirFullLoad) Then
                Return False
            ElseIf Not mdblOil_Masse.Equals(o.Oil_Masse) Then
                Return False
            ElseIf Not mdblOil_Volume.Equals(o.Oil_Volume) Then
                Return False
            ElseIf Not mdblAdiabatic_efficiency.Equals(o.Adiabatic_efficiency) Then
                Return False
            ElseIf Not mdblPowerUsageIdealCompressor.Equals(o.PowerUsageIdealCompressor) Then
                Return False
            ElseIf Not mdblCoolingWaterAirFlowRate.Equals(o.CoolingWaterAirFlowRate) Then
                Return False
            Else : Return True
            End If
        End Function
#End Region
#Region "Input validation"
        Public Overrides Function AreInputValid() As Boolean
            ' Plain Decimal fields go to AreValidNumbers, and the unit-typed fields go to
            ' UnitUtil.AreValidNumbers. OrElse skips the second check once the first fails, and
            ' either failure makes the stage invalid.
            If Not AreValidNumbers(mdblTinCoolingStage, mdblTin, mdblToutFullLoad, mdblPin, mdblPout, mdblP_ratio_per_stage, mdblPowerAverageLoad _
                                       , mdblPowerFullLoad, mdblPowerMechanicalLosses, mdblPowerFullLoadMechanicalLosses, mdblQOilAverageLoad, mdblQOilFullLoad _
                                    , mdblQAirFullLoad, mdblOil_Masse, mdblOil_Volume _
                                   , mdblAdiabatic_efficiency, mdblPowerUsageIdealCompressor) _
                                   OrElse
               Not UnitUtil.AreValidNumbers(mdblToutPartLoad, mdblQAirAverageLoad, mdblCoolingWaterAirFlowRate _
                   , mdblToutCoolingStage) Then
                Return False
            End If
            Return True
        End Function
#End Region 'Input validation
        ''' <summary>
        ''' Uses the copy constructor with copyReferences left at True, so the clone keeps the
        ''' cooling system name.
        ''' </summary>
        Public Overrides Function Clone() As Object
            Return New CompressorStage(Me)
        End Function
    End Class


    ''' <summary>
    ''' Stages keyed by an integer, with value equality defined over keys and stages together.
    ''' </summary>
    Public Class CompressorStageSortedList
        Inherits Util.Collections.SerializableSortedList(Of Integer, CompressorStage)
        Implements IEquatable(Of CompressorStageSortedList)
        Public Sub New()

        End Sub
        ''' <summary>
        ''' Keeps each key and copies each stage through the CompressorStage copy constructor.
        ''' copyReferences is passed down, so False clears every copy's cooling system name.
        ''' </summary>
        Public Sub New(obj As CompressorStageSortedList, Optional copyReferences As Boolean = True)
            For Each k As Integer In obj.Keys
                Add(k, New CompressorStage(obj(k), copyReferences))
            Next
        End Sub
        Public Overrides Function GetHashCode() As Integer
            ' Starts from a fixed seed of &H83 and folds in the hash of each stage that is not
            ' Nothing. Keys take no part in the hash.
            Dim hashCode As Integer = &H83
            For Each eqp As CompressorStage In Me
                If eqp IsNot Nothing Then
                    hashCode = hashCode Xor eqp.GetHashCode()
                End If

            Next
            Return hashCode
        End Function
        ''' <summary>
        ''' Nothing or a different count gives False. Then every key here must exist in other and
        ''' hold an equal stage. Counts match and each key is found, so the two key sets end up
        ''' identical.
        ''' </summary>
        Public Overloads Function Equals(other As CompressorStageSortedList) As Boolean Implements IEquatable(Of CompressorStageSortedList).Equals
            If other Is Nothing Then
                Return False
            End If
            If Not Count = other.Count Then
                Return False
            End If
            For Each k As Integer In Keys
                If Not other.ContainsKey(k) Then
                    Return False
                End If
                If Not Item(k).Equals(other(k)) Then
                    Return False
                End If
            Next
            Return True

        End Function

    End Class
#End Region 'Stage Compressor

#Region "Compressors"
    ''' <summary>
    ''' Serializable list of Compressor items built on EquipmentList.
    ''' </summary>
    <Serializable()> _
    Public Class Compressors
        Inherits EquipmentList(Of Compressor)
#Region "Properties"
#End Region 'Properties
#Region "Constructor/Destructor"
        Public Sub New()
            ' Compressor has no objects lists at this time
        End Sub
        ''' <summary>
        ''' Copy constructor. A Nothing source leaves the list empty, and each source item is copied
        ''' with the Compressor copy constructor rather than added as the same object.
        ''' </summary>
        Public Sub New(Compressors As Compressors)
            ' Runs the parameterless constructor first, so any base setup happens before items are
            ' added.
            Me.New()
            ' Compressor has no objects lists at this time
            If Compressors Is Nothing Then
                Return
            End If
            For Each c As Compressor In Compressors
                Add(New Compressor(c))
            Next
        End Sub
#End Region 'Constructor/Destructor
#Region "Methods"
        Public Overrides Function GetHashCode() As Integer
            ' Starts from the hash of the underlying list object, then folds in the hash of each
            ' item that is not Nothing by Xor.
            Dim TOT As Integer = marrList.GetHashCode()
            For Each _eqp As Compressor In marrList
                If _eqp IsNot Nothing Then
                    TOT = TOT Xor _eqp.GetHashCode()
                End If
            Next
            Return TOT
        End Function
#End Region 'Methods
    End Class

#End Region
End Namespace
