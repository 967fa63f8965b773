' Totals how much recoverable superheat and oil heat a refrigeration room still has, after
' recalculating its compressors, desuperheaters and oil coolers along the way. It also lists
' stream and equipment names, clears cached results per equipment, and recalculates the whole room
' or a single unit. Every calculation walks the shared marrEquipments list in its stored order.
' Results are written back onto each equipment object, so the totals reflect whatever that pass
' has just computed. Failures in the totals are passed to ExceptionAppend and reported as a
' HeatLoad of -1.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery
Imports GalviNor.Util
Imports GalviNor.Util.Collections
Imports GalviNor.Physics.Refrigerants
Imports GalviNor.Units

Namespace Refrigeration
    Partial Public Class RefrigerationRoom
        Inherits AEquipmentRoom

#Region "Calculs Functions"

        ''' <summary>
        ''' Adds, in kW, the superheat heat that no heat-recovery stream absorbs. Compressors
        ''' without a desuperheater give all of their available superheat. Desuperheaters with no
        ''' stream give everything they take from the refrigerant, and those with a stream give only
        ''' what remains after it. For example, a free compressor at 12 kW plus a streamed
        ''' desuperheater with 5 kW remaining gives 17 kW.
        ''' </summary>
        Public Function RemainingEnergySuperheat() As HeatLoad
            Try
                ' -1 is the starting value, so a room with no free compressor and no desuperheater
                ' returns -1 kW rather than 0.
                Dim remaining As Decimal = -1
                Dim comp As Compressor = Nothing
                Dim desu As Desuperheater = Nothing

                For Each equipment As BaseEquipment In marrEquipments
                    If TypeOf (equipment) Is Compressor Then
                        comp = CType(equipment, Compressor)
                        'Compression calculation is mandatory before desuperheater calculation
                        comp.CompressorResults = CompressorCalculus(comp.Name)
                        'Add compressor available heat to total available superheat energy only if the desuperheater is not set
                        'else the quantity of heat is used in the desuperheater calculation
                        If IsNullOrEmptyString(comp.DesuperheaterName) Then
                            ' Resets the accumulator to 0 when it fails the validity check, so the
                            ' first real contribution is not added onto the -1 start value.
                            If Not IsValidNumber(remaining) Then remaining = 0
                            If UnitUtil.IsValidNumber(comp.EnergyAvailableSuperheatWithSaving) Then remaining += comp.EnergyAvailableSuperheatWithSaving.Value(HeatLoad.Unit.KiloWatt)
                        End If
                    ElseIf TypeOf (equipment) Is Desuperheater Then
                        desu = CType(equipment, Desuperheater)
                        ' Results are stored on the desuperheater before its energy properties are
                        ' read below. Equipment is handled in list order.
                        desu.DesuperheaterResults = DesuperheaterCalculus(desu.Name)

                        ' A desuperheater resets the accumulator even when it then adds nothing,
                        ' so its presence alone turns a -1 result into 0.
                        If Not IsValidNumber(remaining) Then remaining = 0
                        If IsNullOrEmptyString(desu.StreamName) Then
                            If UnitUtil.IsValidNumber(desu.EnergyAvailableFromRefrigerant) Then remaining += desu.EnergyAvailableFromRefrigerant.Value(HeatLoad.Unit.KiloWatt)
                        Else
                            If UnitUtil.IsValidNumber(desu.Qsuperheat_Remaining_available) Then remaining += desu.Qsuperheat_Remaining_available.Value(HeatLoad.Unit.KiloWatt)
                        End If
                    End If

                Next

                Return New HeatLoad(remaining, HeatLoad.Unit.KiloWatt)

            Catch ex As Exception
                ExceptionAppend(ex)
                ' Built without an explicit unit, unlike the kW success path.
                Return New HeatLoad(-1)
            End Try
        End Function

        ''' <summary>
        ''' Follows the same scheme as RemainingEnergySuperheat for oil heat. Free compressors give
        ''' their oil energy, oil coolers with no stream give all of theirs, and streamed oil
        ''' coolers give only their remaining share. It also returns -1 kW when nothing qualifies.
        ''' </summary>
        Public Function RemainingEnergyOil() As HeatLoad
            Try
                Dim remaining As Decimal = -1
                Dim comp As Compressor = Nothing
                Dim oilc As Oilcooler = Nothing

                For Each equipment As BaseEquipment In marrEquipments
                    If TypeOf (equipment) Is Compressor Then
                        comp = CType(equipment, Compressor)
                        'Compression calculation is mandatory before oil cooler calculation
                        comp.CompressorResults = CompressorCalculus(comp.Name)
                        'Add compressor available heat to total available oil energy only if the oil cooler is not set
                        'else the quantity of heat is used in the oil cooler calculation
                        If IsNullOrEmptyString(comp.OilCoolerName) Then
                            If Not IsValidNumber(remaining) Then remaining = 0
                            If UnitUtil.IsValidNumber(comp.EnergyAvailableFromOilWithSaving) Then remaining += comp.EnergyAvailableFromOilWithSaving.Value(HeatLoad.Unit.KiloWatt)
                        End If
                    ElseIf TypeOf (equipment) Is Oilcooler Then
                        oilc = CType(equipment, Oilcooler)
                        oilc.OilcoolerResults = OilcoolerCalculus(oilc.Name)

                        If Not IsValidNumber(remaining) Then remaining = 0
                        If IsNullOrEmptyString(oilc.StreamName) Then
                            ' EnergyAvailableFromOil is a plain number here, checked with
                            ' IsValidNumber and added as it is, with no unit conversion.
                            If IsValidNumber(oilc.EnergyAvailableFromOil) Then remaining += oilc.EnergyAvailableFromOil
                        Else
                            If UnitUtil.IsValidNumber(oilc.RemainingEnergyAvailableFromOil) Then remaining += oilc.RemainingEnergyAvailableFromOil.Value(HeatLoad.Unit.KiloWatt)
                        End If
                    End If

                Next

                Return New HeatLoad(remaining, HeatLoad.Unit.KiloWatt)

            Catch ex As Exception
                ExceptionAppend(ex)
                Return New HeatLoad(-1)
            End Try
        End Function

        ''' <summary>
        ''' Returns the saturated-liquid temperature at condenser pressure minus the one at suction
        ''' pressure, in the temperature unit the refrigerant library returns. It gives -1 for a
        ''' missing compressor or on any error, so -1 cannot be told apart from a real difference of
        ''' -1.
        ''' </summary>
        Private Function DeltaTSubcoolingBorneMax(ByRef Compressor As Compressor) As Decimal
            Dim TempBorneMax As Decimal

            Try
                If Compressor Is Nothing Then Return -1

                ' The gauge pressure plus 14.7 gives an absolute pressure in psi, and quality 0
                ' selects the saturated-liquid state. For example, 150 psiG becomes 164.7 psia.
                TempBorneMax = RefrigerantProperties.Calculate(Compressor.Refrigerant, Gas.KnownProperties.PressureAndQuality, Compressor.CondenserPressure.Value(Pressure.Unit.psiG) + 14.7D, 0, Gas.ThermoDynamicProperty.Temperature)
                Dim tempBorneMin = RefrigerantProperties.Calculate(Compressor.Refrigerant, Gas.KnownProperties.PressureAndQuality, Compressor.SuctionPressure.Value(Pressure.Unit.psiG) + 14.7D, 0, Gas.ThermoDynamicProperty.Temperature)
                DeltaTSubcoolingBorneMax = TempBorneMax - tempBorneMin

            Catch ex As Exception
                ExceptionAppend(ex)
                Return -1
            End Try
        End Function

        ''' <summary>
        ''' Raises SavingPourcentageChanged so that listeners can react to a change in the saving
        ''' percentage.
        ''' </summary>
        Private Sub SavingPourcentageChange()
            RaiseEvent SavingPourcentageChanged()
        End Sub
#End Region

#Region "Streams Utilities"
        ''' <summary>
        ''' Collects the distinct StreamName values of every heat-recovery equipment, in list order.
        ''' Duplicates are dropped using case-sensitive string equality, and an empty or missing
        ''' name is kept like any other value.
        ''' </summary>
        Public Function GetHeatRecoveryStreamNames() As System.Collections.Generic.List(Of String)
            Dim result As New List(Of String)

            For Each equipment As BaseEquipment In marrEquipments
                If TypeOf (equipment) Is IHeatRecoveryEquipment Then
                    If Not result.Contains(CType(equipment, IHeatRecoveryEquipment).StreamName) Then
                        result.Add(CType(equipment, IHeatRecoveryEquipment).StreamName)
                    End If
                End If
            Next

            Return result
        End Function
#End Region

#Region "Cache Management"
        Public Overrides Sub CleanUpCache(ByVal EquipmentName As String)
            ' An unknown name leaves the cache untouched.
            Dim current As BaseEquipment = marrEquipments.Find(EquipmentName)
            If current Is Nothing Then Return

            ' Cache entries are keyed by calculation function name plus equipment name, so only
            ' the entry for this unit's own type is removed. Types other than these five have
            ' nothing cleared.
            If TypeOf current Is Compressor Then
                marrCache.Remove(FUNCTION_NAME_COMPRESSOR, EquipmentName)
            ElseIf TypeOf current Is Desuperheater Then
                marrCache.Remove(FUNCTION_NAME_DESUPERHEATER, EquipmentName)
            ElseIf TypeOf current Is Oilcooler Then
                marrCache.Remove(FUNCTION_NAME_OILCOOLER, EquipmentName)
            ElseIf TypeOf current Is Subcooler Then
                marrCache.Remove(FUNCTION_NAME_SUBCOOLER, EquipmentName)
            ElseIf TypeOf current Is Supercharger Then
                marrCache.Remove(FUNCTION_NAME_SUPERCHARGER, EquipmentName)
            End If

        End Sub
#End Region

#Region "BaseFramework"
        ''' <summary>
        ''' Returns Nothing when the room is not a RefrigerationRoom, including when it is Nothing,
        ''' because TypeOf is False for Nothing. Otherwise it returns the same object, typed as
        ''' RefrigerationRoom.
        ''' </summary>
        Public Shared Function Parse(ByRef Room As AEquipmentRoom) As RefrigerationRoom
            If Not TypeOf (Room) Is RefrigerationRoom Then Return Nothing

            Return CType(Room, RefrigerationRoom)
        End Function

        ''' <summary>
        ''' Relies on the copy constructor, so what is duplicated depends on that constructor.
        ''' </summary>
        Public Overrides Function Clone() As Object
            Return New RefrigerationRoom(Me)
        End Function

#Region "Equipment Names Management"
        ''' <summary>
        ''' Maps the equipment type to a static type-test function, then filters the list and
        ''' returns the matching names. The names are sorted with the default string comparer, so
        ''' the order does not follow list order.
        ''' </summary>
        Public Overrides Function GetEquipmentNames(ByVal EquipmentType As BaseEquipmentType) As System.Collections.Generic.List(Of String)
            Dim filter As BaseList(Of BaseEquipment).FilterFunction = Nothing
            Select Case EquipmentType
                Case BaseEquipmentType.COMPRESSORREFRIGERATION
                    filter = AddressOf Compressor.IsCompressor
                Case BaseEquipmentType.DESUPERHEATER
                    filter = AddressOf Desuperheater.IsDesuperheater
                Case BaseEquipmentType.OILCOOLERREFRIGERATION
                    filter = AddressOf Oilcooler.IsOilcooler
                Case BaseEquipmentType.SUBCOOLER
                    filter = AddressOf Subcooler.IsSubcooler
                Case BaseEquipmentType.SUPERCHARGER
                    filter = AddressOf Supercharger.IsSupercharger
            End Select

            Dim result As New List(Of String)
            For Each equipment As BaseEquipment In marrEquipments.Filter(filter)
                result.Add(equipment.Name)
            Next
            result.Sort()
            Return result
        End Function

        ''' <summary>
        ''' Each of the helpers below is a shorthand for GetEquipmentNames with a fixed type.
        ''' </summary>
        Public Function GetCompressorsNames() As List(Of String)
            Return GetEquipmentNames(BaseEquipmentType.COMPRESSORREFRIGERATION)
        End Function

        Public Function GetDesuperheatersNames() As List(Of String)
            Return GetEquipmentNames(BaseEquipmentType.DESUPERHEATER)
        End Function

        Public Function GetOilcoolersNames() As List(Of String)
            Return GetEquipmentNames(BaseEquipmentType.OILCOOLERREFRIGERATION)
        End Function

        Public Function GetSubcoolersNames() As List(Of String)
            Return GetEquipmentNames(BaseEquipmentType.SUBCOOLER)
        End Function

        Public Function GetSuperchargersNames() As List(Of String)
            Return GetEquipmentNames(BaseEquipmentType.SUPERCHARGER)
        End Function
#End Region

        ''' <summary>
        ''' Recalculates every equipment of the five known types and stores the results on each
        ''' object. Select Case True runs only the first matching type test. Units are processed in
        ''' list order, so later units see results already stored by earlier ones in this pass.
        ''' </summary>
        Public Overrides Sub CalculateRoom()
            For Each equipment As BaseEquipment In marrEquipments
                Select Case True
                    Case TypeOf (equipment) Is Compressor
                        CType(equipment, Compressor).CompressorResults = CompressorCalculus(equipment.Name)
                    Case TypeOf (equipment) Is Desuperheater
                        CType(equipment, Desuperheater).DesuperheaterResults = DesuperheaterCalculus(equipment.Name)
                    Case TypeOf (equipment) Is Oilcooler
                        CType(equipment, Oilcooler).OilcoolerResults = OilcoolerCalculus(equipment.Name)
                    Case TypeOf (equipment) Is Subcooler
                        CType(equipment, Subcooler).SubcoolerResults = SubcoolerCalculus(equipment.Name)
                    Case TypeOf (equipment) Is Supercharger
                        CType(equipment, Supercharger).SuperchargerResults = SuperchargerCalculus(equipment.Name)
                End Select
            Next
        End Sub

        ''' <summary>
        ''' Calculates one named unit and returns the result without storing it on the equipment,
        ''' unlike CalculateRoom. An unrecognised type returns Nothing.
        ''' </summary>
        Public Overrides Function CalculateEquipment(Name As String, Type As BaseEquipmentType) As IEquipmentResults
            Select Case Type
                Case BaseEquipmentType.COMPRESSORREFRIGERATION
                    Return CompressorCalculus(Name)
                Case BaseEquipmentType.DESUPERHEATER
                    Return DesuperheaterCalculus(Name)
                Case BaseEquipmentType.OILCOOLERREFRIGERATION
                    Return OilcoolerCalculus(Name)
                Case BaseEquipmentType.SUBCOOLER
                    Return SubcoolerCalculus(Name)
                Case BaseEquipmentType.SUPERCHARGER
                    Return SuperchargerCalculus(Name)
                Case Else
                    Return Nothing
            End Select
        End Function

#End Region
    End Class
End Namespace
