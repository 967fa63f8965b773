' Works out a supercharger's compressor discharge temperature from refrigerant properties, and
' routes equipment validation to type-specific validators. Both methods find equipment by name in
' marrEquipments. The temperature method returns -1 as a sentinel on a wrong type or any
' exception. Validation threads one ValidationItem stack through whichever validator runs.
Imports GalviNor.Util.UtilModule
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Combustion

Namespace Refrigeration
    Partial Public Class RefrigerationRoom
        Inherits AEquipmentRoom

        Public Function CompressorDischargeTemperature(ByVal SuperchargerName As String) As Temperature
            Try
                Dim eq As BaseEquipment = marrEquipments.Find(SuperchargerName)
                Dim sc As Supercharger = Nothing
                ' A name that finds nothing gives Nothing, which fails this TypeOf test, so it
                ' also returns -1.
                If Not TypeOf eq Is Supercharger Then
                    Return New Temperature(-1)
                Else
                    sc = CType(eq, Supercharger)
                End If

                Dim refusd As Physics.Refrigerants.Refrigerant = RefrigerantUsed(SuperchargerName)
                ' A result of -1 from RefrigerantUsed is treated as no refrigerant set, and R134a
                ' is used instead.
                If refusd = -1 Then
                    refusd = Physics.Refrigerants.Refrigerant.R134a
                End If
                ' The gauge reading plus 14.7 gives absolute pressure, e.g. 100 psiG becomes
                ' 114.7. The calculated value is read as Celsius.
                Return New Temperature(RefrigerantProperties.Calculate(refusd, Physics.Refrigerants.Gas.KnownProperties.TD, sc.DischargePressure.Value(Pressure.Unit.psiG) + 14.7D, 0, Physics.Refrigerants.Gas.ThermoDynamicProperty.Temperature), Temperature.Unit.Celsius)
            Catch ex As Exception
                ' The exception is recorded first, then the caller gets the same -1 as for a
                ' non-supercharger.
                ExceptionAppend(ex)
                Return New Temperature(-1)
            End Try
        End Function

#Region " Validation "
        Public Overrides Function GetHashCode() As Integer
            ' The hash comes from the equipment collection object, not from the room's own fields.
            Return marrEquipments.GetHashCode
        End Function

        ''' <summary>
        ''' If the name matches none of the five types, ErrorStack comes back untouched, so it may
        ''' still be Nothing.
        ''' </summary>
        Public Overrides Function ValidateEquipment(ByVal EquipmentName As String, ByVal NameSuffix As String, Optional ByVal ErrorStack As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem)
            Dim eq As BaseEquipment = marrEquipments.Find(EquipmentName)
            ' The first Case whose TypeOf test holds wins. An object matching several branches
            ' goes to the earliest one.
            Select Case True
                Case TypeOf eq Is Compressor
                    Dim e As Compressor = CType(eq, Compressor)
                    ErrorStack = ValidateCompressor(e, NameSuffix, ErrorStack)
                    eq = e
                Case TypeOf eq Is Desuperheater
                    Dim e As Desuperheater = CType(eq, Desuperheater)
                    ErrorStack = ValidateDesuperheater(e, NameSuffix, ErrorStack)
                    eq = e
                Case TypeOf eq Is Oilcooler
                    Dim e As Oilcooler = CType(eq, Oilcooler)
                    ErrorStack = ValidateOilcooler(e, NameSuffix, ErrorStack)
                    eq = e
                Case TypeOf eq Is Subcooler
                    Dim e As Subcooler = CType(eq, Subcooler)
                    ErrorStack = ValidateSubcooler(e, NameSuffix, ErrorStack)
                    eq = e
                Case TypeOf eq Is Supercharger
                    Dim e As Supercharger = CType(eq, Supercharger)
                    ErrorStack = ValidateSupercharger(e, NameSuffix, ErrorStack)
                    eq = e
            End Select
            Return ErrorStack
        End Function

#End Region

    End Class
End Namespace
