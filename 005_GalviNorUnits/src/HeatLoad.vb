''' <summary>
''' Models a heat load as an AMeasure whose base value is held in kilowatts, and a second measure,
''' HeatLoadPerMass, whose base value is held in GJ per tonne. Each nested Unit subclass converts
''' between its own scale and the base value through FromBaseUnit and ToBaseUnit; the shared unit
''' instances are the only unit objects that exist. Most constructors reduce to the mass flow ×
''' specific heat × temperature difference constructor, which writes the product straight into the
''' base value. Decimal.MaxValue marks an invalid result: that constructor, Null, Add, Substract and
''' the Convert functions produce it instead of throwing.
''' </summary>
Public Class HeatLoad
   Inherits AMeasure


   Public Const Denotation As String = "Heat load"

#Region " Overriding public property "

   Public Overrides ReadOnly Property GetBaseUnit As AMeasure.Unit
      Get
         ' Unit.BaseUnit is the shared KiloWatt instance, so base values and kW readings are the
         ' same numbers.
         Return Unit.BaseUnit
      End Get
   End Property

#End Region

#Region " Constructors "

   Public Sub New(ByVal Value As Decimal)
      Me.New(Value, Unit.BaseUnit)
   End Sub

   Public Sub New(ByVal Value As Decimal, ByVal Unit As Unit)
      MyBase.New(Value, Unit)
   End Sub

   'Copy constructor
   Public Sub New(ByVal Copie As HeatLoad)
      ' Reads the source in its current unit and converts it back to base, so the copy keeps the
      ' source's unit.
      Me.New(Copie.Value, CType(Copie.mobjCurrentUnit, Unit))
   End Sub

   Public Sub New()
      ' The default instance is 0 kW.
      Me.New(Decimal.Zero)
   End Sub

   ''' <summary>
   ''' Heat load constructor
   ''' </summary>
   ''' <param name="Flow">Mass flow</param>
   ''' <param name="Delta">Temperature variation</param>
   ''' <remarks></remarks>
   Public Sub New(ByVal Flow As MassFlow, ByVal Cp As SpecificHeat, ByVal Delta As DeltaTemperature)
      ' Starting in kW matters because the product below is written directly as a base value: kg/s
      ' × kJ/(kg·°C) × °C gives kJ/s, which is kW. For example, 2 kg/s × 4.18 × 10 °C stores 83.6.
      Me.New(Decimal.Zero, Unit.KiloWatt)
      Try
         ' AreValidNumbers screens all three inputs at once; if it rejects any of them, the load
         ' is marked invalid rather than computed.
         If AreValidNumbers(Flow, Cp, Delta) Then
            mdecValueBaseUnit = Flow(MassFlow.Unit.KiloPerSecond) * Cp(SpecificHeat.Unit.KiloJoulePerKilogramCelsius) * Delta(DeltaTemperature.Unit.Celsius)
         Else
            'Flow is not convertible
            mdecValueBaseUnit = Decimal.MaxValue
         End If
      Catch
         ' Any exception while reading or multiplying the inputs, such as a Decimal overflow,
         ' gives the invalid marker, so this constructor does not throw from this block.
         mdecValueBaseUnit = Decimal.MaxValue
      End Try
   End Sub

   Public Sub New(ByVal Flow As MassFlow, ByVal Cp As SpecificHeat, ByVal Delta As Decimal)
      ' A plain Decimal difference is always read as degrees Celsius.
      Me.New(Flow, Cp, New DeltaTemperature(Delta, DeltaTemperature.Unit.Celsius))
   End Sub


   Public Sub New(ByVal Flow As MassFlow, ByVal Cp As SpecificHeat, ByVal Temperature1 As Temperature, ByVal Temperature2 As Temperature)
      ' The order is Temperature1 minus Temperature2, so a load is positive when Temperature1 is
      ' the higher reading.
      Me.New(Flow, Cp, Temperature1 - Temperature2)
   End Sub

   Public Sub New(ByVal Flow As VolumeFlowLiquid, ByVal Cp As SpecificHeat, ByVal Temperature1 As Temperature, ByVal Temperature2 As Temperature)
      ' The liquid volume flow is turned into a MassFlow first, so the conversion rules for that
      ' step live in MassFlow.
      Me.New(New MassFlow(Flow), Cp, Temperature1, Temperature2)
   End Sub

   Public Sub New(ByVal Flow As VolumeFlowLiquid, ByVal Cp As SpecificHeat, ByVal Delta As Temperature)
      ' The Temperature's reading in its own unit is the difference, in the delta unit of the
      ' same symbol, so 10 K or 18 °F is a 10 °C rise (no scale offset is applied).
      Me.New(New MassFlow(Flow), Cp, New DeltaTemperature(Delta.Value, CType(UnitUtil.SymbolToUnit(Delta.CurrentUnitSymbol, DeltaTemperature.Unit.BaseUnit), DeltaTemperature.Unit)))
   End Sub


   'Collector utilities
   Public Sub New(ByVal Flow As Decimal, Cp As Decimal, ByVal Temperature1 As Decimal, ByVal Temperature2 As Decimal)
      ' A bare Cp is read as kJ/(kg·°C), and a bare flow (next overload) as kg/s.
      Me.New(Flow, New SpecificHeat(Cp, SpecificHeat.Unit.KiloJoulePerKilogramCelsius), Temperature1, Temperature2)
   End Sub

   Public Sub New(ByVal Flow As Decimal, ByVal Cp As SpecificHeat, ByVal Temperature1 As Decimal, ByVal Temperature2 As Decimal)
      ' The two Decimal temperatures are subtracted before anything else, so their difference goes
      ' to the Celsius-delta overload whatever scale they were in.
      Me.New(New MassFlow(Flow, MassFlow.Unit.KiloPerSecond), Cp, Temperature1 - Temperature2)
   End Sub

   Public Sub New(ByVal Flow As MassFlow, ByVal Cp As SpecificHeat, ByVal Temperature1 As Decimal, ByVal Temperature2 As Decimal)
      Me.New(Flow, Cp, Temperature1 - Temperature2)
   End Sub

   Public Sub New(ByVal Flow As Decimal, ByVal Cp As SpecificHeat, ByVal Temperature1 As Temperature, ByVal Temperature2 As Temperature)
      ' A bare Decimal flow is read as kg/s.
      Me.New(New MassFlow(Flow, MassFlow.Unit.KiloPerSecond), Cp, Temperature1 - Temperature2)
   End Sub

   ''' <summary>
   ''' Sums the loads in the given unit and then converts the total back to base. Loads that
   ''' IsValidNumber rejects are skipped rather than spoiling the sum, which is not how Add behaves.
   ''' With no loads the result is zero. For example, 1 kW plus 3412.14115649 Btu/h, summed in kW,
   ''' gives 2.
   ''' </summary>
   Public Sub New(ByVal Unit As Unit, ByVal ParamArray PowerEnergies() As HeatLoad)
      Me.New(Decimal.Zero, Unit)
      Dim decTotal As Decimal = Decimal.Zero
      For Each objEnergy In PowerEnergies
         ' Each load is read in the target unit, so its own current unit does not matter.
         If IsValidNumber(objEnergy) Then decTotal += objEnergy(Unit)
      Next
      mdecValueBaseUnit = Unit.ToBaseUnit(decTotal)
   End Sub

   Public Sub New(ByVal Flow As VolumeFlowLiquid, ByVal Value1 As Decimal, ByVal Value2 As Decimal)
      Me.New(Decimal.Zero, Unit.KiloWatt)
      ' The flow is read as a volume-flow KiloPerSecond and multiplied by the plain difference of
      ' the two values. The result is stored as kW, and no validity check is made on it.
      mdecValueBaseUnit = Flow(AbstractVolumeFlow.Unit.KiloPerSecond) * (Value1 - Value2)
   End Sub

#End Region

#Region " Public Methods "

   ''' <summary>
   ''' The threshold is taken in kW, with a default of 1, and the comparison is on base values. It
   ''' is strict, so a load exactly equal to the threshold is not below it.
   ''' </summary>
   Public Function IsBelowThreshold(Optional ByVal Threshold As Decimal = 1D) As Boolean
      Dim objEnergyThreshold As HeatLoad = New HeatLoad(Threshold, Unit.KiloWatt)
      Return Me < objEnergyThreshold
   End Function

   ''' <summary>
   ''' Same as the kW form, but the threshold is stated in the given unit, so 3412.14115649 Btu/h
   ''' behaves as 1 kW.
   ''' </summary>
   Public Function IsBelowThreshold(ByVal Unit As Unit, Optional ByVal Threshold As Decimal = 1D) As Boolean
      Dim objEnergyThreshold As HeatLoad = New HeatLoad(Threshold, Unit)
      Return Me < objEnergyThreshold
   End Function

   Public Function IsAboveThreshold(Optional ByVal Threashold As Decimal = 1D) As Boolean
      ' This is the plain negation of IsBelowThreshold, so a load equal to the threshold, or one
      ' holding the Decimal.MaxValue marker, counts as above.
      Return Not IsBelowThreshold(Threashold)
   End Function

   Public Function IsAboveThreshold(ByVal Unit As Unit, Optional ByVal Threshold As Decimal = 1D) As Boolean
      Return Not IsBelowThreshold(Unit, Threshold)
   End Function

#End Region

#Region " Internally used constructor "

   Public Sub New(ByVal Base As HeatLoad, ByVal Proposed As HeatLoad)
      ' Stores Proposed minus Base as a base value and takes its unit from Base.
      MyBase.New(Base, Proposed)
   End Sub

#End Region

#Region " Overriding methods "

   Public Overrides Function Clone() As Object
      ' Goes through the copy constructor, so the clone's base value passes once through the
      ' current unit's FromBaseUnit and ToBaseUnit.
      Return New HeatLoad(Me)
   End Function

   Public Shared Function Null() As HeatLoad
      ' The marker is given in kW, whose conversion is the identity, so the stored base value is
      ' exactly Decimal.MaxValue.
      Return New HeatLoad(Decimal.MaxValue)
   End Function

   Public Function Add(ByVal ParamArray Energy() As HeatLoad) As HeatLoad
      ' Accumulates in this instance's current unit rather than in base, and the result is built
      ' in that same unit.
      Dim decValue = Me(mobjCurrentUnit)
      If Not IsValidNumber(decValue) Then
         Return New HeatLoad(decValue, CType(Me.mobjCurrentUnit, Unit))
      End If
      For Each objEnergy In Energy
         ' One invalid operand makes the whole sum invalid; this is the opposite of the ParamArray
         ' constructor, which skips such operands.
         If Not IsValidNumber(objEnergy) Then
            'Incorrect operation resultant sum is set as invalid
            Return New HeatLoad(Decimal.MaxValue, CType(Me.mobjCurrentUnit, Unit))
         End If
         ' Each operand is converted into this instance's unit. For example, 10 kW plus
         ' 3412.14115649 Btu/h adds 1, giving 11 kW.
         decValue += objEnergy(Me.mobjCurrentUnit)
      Next
      Return New HeatLoad(decValue, CType(Me.mobjCurrentUnit, Unit))
   End Function

   Public Function Substract(ByVal ParamArray Energy() As HeatLoad) As HeatLoad
      ' Mirrors Add: each operand is read in this instance's current unit and subtracted in turn,
      ' and any invalid operand gives Decimal.MaxValue.
      Dim decValue = Me(mobjCurrentUnit)
      If Not IsValidNumber(decValue) Then
         Return New HeatLoad(decValue, CType(Me.mobjCurrentUnit, Unit))
      End If
      For Each objEnergy In Energy
         If Not IsValidNumber(objEnergy) Then
            'Incorrect operation resultant sum is set as invalid
            Return New HeatLoad(Decimal.MaxValue, CType(Me.mobjCurrentUnit, Unit))
         End If
         decValue -= objEnergy(Me.mobjCurrentUnit)
      Next
      Return New HeatLoad(decValue, CType(Me.mobjCurrentUnit, Unit))
   End Function

#End Region

#Region " Overriding operators "

   Public Shared Operator +(ByVal Value1 As HeatLoad, ByVal Value2 As HeatLoad) As HeatLoad
      ' The result carries Value1's unit, and Value1 must not be Nothing because Add is called on
      ' it.
      Return Value1.Add(Value2)
   End Operator

   Public Shared Operator -(ByVal Value1 As HeatLoad, ByVal Value2 As HeatLoad) As HeatLoad
      ' The order of the operands matters: the result is Value1 minus Value2, in Value1's unit.
      Return Value1.Substract(Value2)
   End Operator

#End Region

#Region " Overloading operators "

   'decimal
   Public Overloads Shared Function Convert(ByVal value As Decimal, ByVal From As HeatLoad.Unit, ByVal [To] As HeatLoad.Unit) As Decimal
      ' Or evaluates both tests; a missing unit gives Decimal.MaxValue instead of an exception.
      ' For example, Convert(1, MegaWatt, KiloWatt) returns 1000.
      If (From Is Nothing) Or ([To] Is Nothing) Then Return Decimal.MaxValue
      Return (New HeatLoad(value, From))([To])
   End Function

   'double
   Public Overloads Shared Function Convert(ByVal value As Double, ByVal From As HeatLoad.Unit, ByVal [To] As HeatLoad.Unit) As Double
      ' A missing unit gives a fixed large Double rather than NaN or an exception.
      If (From Is Nothing) Or ([To] Is Nothing) Then Return 7.922816251426434E+28
      Dim decInput As Decimal
      If Double.IsNaN(value) Then
         decInput = Decimal.MaxValue
      Else
         ' A Double outside the Decimal range, or an infinity, makes this conversion throw
         ' OverflowException.
         decInput = CType(value, Decimal)
      End If
      Dim objResult As HeatLoad = New HeatLoad(decInput, From)
      ' The check reads the value back in the From unit; when that reading is the invalid marker,
      ' the caller gets Double.NaN.
      If objResult.Value = Decimal.MaxValue Then Return Double.NaN
      Return CType(objResult([To]), Double)
   End Function

#End Region

#Region " Unit definition "

   ''' <summary>
   ''' The constructors are Private, so only the unit classes nested here can derive, and the shared
   ''' fields below are the only instances.
   ''' </summary>
   Public MustInherit Class Unit
      Inherits AMeasure.Unit

      ''' <summary>
      ''' Names the index of the eight-unit list in Grouping.
      ''' </summary>
      Public Const DEFAULT_UNITS_LIST_INDEX As Integer = 2
      ''' <summary>
      ''' The symbol for MMBtu per year is looked up through Language by this index, so its text
      ''' follows the current language selection.
      ''' </summary>
      Private Const STR_MM_BTU_PER_YEAR As Integer = 104
      Private Const STR_GJ_PER_YR As Integer = 106

      'Simple prefixes multiplicators
      Private Const KILO_TO_MEGA As Decimal = 1D / 1000D

      'Conversion factor
      Private Const WATT_TO_MMBTUHOUR As Decimal = 0.0034118048447628795632889799D
      Private Const KILOWATT_TO_BTUHOUR As Decimal = 3412.14115649D
      Private Const WATT_TO_BHP As Decimal = 0.101941995D
      Private Const KILOWATT_TO_GIGAJOULEHOUR As Decimal = 0.0036D
      Private Const KILOWATT_TO_KCALHOUR As Decimal = 860.4371000000001D
      Private Const KILOWATT_TO_KILOJOULEHOUR As Decimal = 3600D
      Private Const KILOWATT_TO_KILOJOULEMINUTE As Decimal = 60D
      Private Const KILOWATT_TO_MEGAJOULEHOUR As Decimal = 3.6D
      ''' <summary>
      ''' Fixed at 8760 hours, so every year is counted as 365 days.
      ''' </summary>
      Private Const HOUR_TO_YEAR As Decimal = 365D * 24D

      ''' <summary>
      ''' Shared fields are initialised in the order they are written. Each unit must be declared
      ''' before BaseUnit, or BaseUnit would be Nothing.
      ''' </summary>
      Public Shared KiloWatt As Unit = New mKiloWatt()
      Public Shared MMBTUPerHour As Unit = New mMMBtuPerhour()
      Public Shared BTUPerHours As Unit = New mBtuPerHour()
      Public Shared MMBTUPerYear As Unit = New mMMBTUPerYears()
      Public Shared MegaWatt As Unit = New mMegaWatt()
      Public Shared BHP As Unit = New mBHP()
      Public Shared GigaJoulePerHour As Unit = New mGigaJoulePerHour()
      Public Shared KilocaloriePerHour As Unit = New mKilocaloriePerHour()
      Public Shared KiloJoulePerHour As Unit = New mKiloJoulePerHour()
      Public Shared KiloJoulePerMinute As Unit = New mKiloJoulePerMinute()
      Public Shared MegaJoulePerHour As Unit = New mMegaJoulePerHour()

      Public Shared BaseUnit As Unit = KiloWatt

      Public Overrides ReadOnly Property AllUnits() As System.Collections.Generic.IEnumerable(Of AUnit)
         Get
            ' A new list is built on each call. MegaWatt and BHP are left out, so the
            ' CurrentUnitDenotation and CurrentUnitSymbol setters of AMeasure cannot switch a load
            ' to them.
            Return New List(Of AUnit) From {KiloWatt, BTUPerHours, MMBTUPerHour, MMBTUPerYear, GigaJoulePerHour, KilocaloriePerHour, KiloJoulePerHour, KiloJoulePerMinute, MegaJoulePerHour}
         End Get
      End Property

      Default Public Overrides ReadOnly Property Grouping(ByVal Index As Integer) As System.Collections.Generic.IEnumerable(Of AUnit)
         Get
            ' Zero or a negative index returns the full AllUnits list.
            If Index <= 0 Then Return AllUnits
            Dim lstGroup As New List(Of AUnit)
            ' Indexes 1 and 3 return the same three units, and only index 4 includes MegaWatt and
            ' BHP. Any index above 4 returns an empty list.
            Select Case Index
               Case 1
                  lstGroup.Add(KiloWatt)
                  lstGroup.Add(MMBTUPerHour)
                  lstGroup.Add(GigaJoulePerHour)
               Case 2
                  lstGroup.Add(KiloWatt)
                  lstGroup.Add(BTUPerHours)
                  lstGroup.Add(MMBTUPerHour)
                  lstGroup.Add(GigaJoulePerHour)
                  lstGroup.Add(KilocaloriePerHour)
                  lstGroup.Add(KiloJoulePerHour)
                  lstGroup.Add(KiloJoulePerMinute)
                  lstGroup.Add(MegaJoulePerHour)
               Case 3
                  lstGroup.Add(KiloWatt)
                  lstGroup.Add(MMBTUPerHour)
                  lstGroup.Add(GigaJoulePerHour)
               Case 4
                  lstGroup.Add(KiloWatt)
                  lstGroup.Add(MegaWatt)
                  lstGroup.Add(MMBTUPerHour)
                  lstGroup.Add(GigaJoulePerHour)
                  lstGroup.Add(BHP)
            End Select
            Return lstGroup
         End Get
      End Property

      Private Sub New(ByVal Symbol As String, ByVal Denotation As String)
         MyBase.New(Symbol, Denotation)
      End Sub

      Private Sub New(ByVal SymbolIndex As Integer, ByVal Denotation As String)
         MyBase.New(SymbolIndex, Denotation)
      End Sub

#Region " Implemented Units "

      Protected Class mKiloWatt : Inherits Unit

         Public Sub New()
           MyBase.new("kW", "KiloWatt")
         End Sub

         Public Overrides Function FromBaseUnit(Value As Decimal) As Decimal
            ' The identity in both directions is what lets constructors write kW products straight
            ' into the base value.
            Return Value
         End Function

         Public Overrides Function ToBaseUnit(Value As Decimal) As Decimal
            Return Value
         End Function
      End Class

      Protected Class mMegaWatt : Inherits Unit

         Public Sub New()
           MyBase.new("MW", "MegaWatt")
         End Sub

         Public Overrides Function FromBaseUnit(Value As Decimal) As Decimal
            ' KILO_TO_MEGA is exactly 0.001, so 5000 kW reads as 5 MW, and ToBaseUnit divides by
            ' the same factor to get back 5000.
            Return Value * KILO_TO_MEGA
         End Function

         Public Overrides Function ToBaseUnit(Value As Decimal) As Decimal
            Return Value / KILO_TO_MEGA
         End Function

         ''' <summary>
         ''' CurrentUnitDecimalPrecisionBonus in AMeasure reports this value, raising it from the
         ''' default of zero.
         ''' </summary>
         Public Overrides ReadOnly Property DecimalPrecisionBonus() As Integer
            Get
               Return 1
            End Get
         End Property

      End Class

      Protected Class mMMBtuPerhour : Inherits Unit

         Public Sub New()
           MyBase.new("MMBtu/h", "MMBtuPerhours")
         End Sub

         Public Overrides Function FromBaseUnit(Value As Decimal) As Decimal
            ' The per-hour factor is applied directly to the kW base value.
            Return Value * WATT_TO_MMBTUHOUR
         End Function

         Public Overrides Function ToBaseUnit(Value As Decimal) As Decimal
            Return Value / WATT_TO_MMBTUHOUR
         End Function

         Public Overrides ReadOnly Property DecimalPrecisionBonus() As Integer
            Get
               Return 2
            End Get
         End Property

      End Class

      Protected Class mGigaJoulePerHour : Inherits Unit

         Public Sub New()
           MyBase.new("GJ/h", "GigaJoulePerHour")
         End Sub

         Public Overrides Function FromBaseUnit(Value As Decimal) As Decimal
            Return Value * KILOWATT_TO_GIGAJOULEHOUR
         End Function

         Public Overrides Function ToBaseUnit(Value As Decimal) As Decimal
            Return Value / KILOWATT_TO_GIGAJOULEHOUR
         End Function

         Public Overrides ReadOnly Property DecimalPrecisionBonus() As Integer
            Get
               Return 1
            End Get
         End Property

      End Class

      Protected Class mMMBTUPerYears : Inherits Unit

         Public Sub New()
           ' Built with a symbol index, so Symbol returns a translated string and the literal
           ' symbol stays empty.
           MyBase.new(STR_MM_BTU_PER_YEAR, "MMBtuPerYears")
         End Sub

         Public Overrides Function FromBaseUnit(Value As Decimal) As Decimal
            ' Converts to MMBtu per hour first and then scales by 8760, so one MMBtu/h reads as
            ' 8760 MMBtu per year.
            Return (Value * WATT_TO_MMBTUHOUR) * HOUR_TO_YEAR
         End Function

         Public Overrides Function ToBaseUnit(Value As Decimal) As Decimal
            ' Undoes the two steps in reverse order, dividing first by the hourly factor and then
            ' by the hours in a year.
            Return (Value / WATT_TO_MMBTUHOUR) / HOUR_TO_YEAR
         End Function

         Public Overrides Function ToString() As String
            Return Symbol
         End Function

      End Class

      Protected Class mBHP : Inherits Unit

         Public Sub New()
            MyBase.new("bhp", "BoilerHorsePower")
         End Sub

         Public Overrides Function FromBaseUnit(Value As Decimal) As Decimal
            Return Value * WATT_TO_BHP
         End Function

         Public Overrides Function ToBaseUnit(Value As Decimal) As Decimal
            Return Value / WATT_TO_BHP
         End Function

         Public Overrides ReadOnly Property DecimalPrecisionBonus() As Integer
            Get
               Return 2
            End Get
         End Property

      End Class

      Protected Class mKilocaloriePerHour : Inherits Unit

         Public Sub New()
            MyBase.new("kCal/h", "KilocaloriePerHour")
         End Sub

         Public Overrides Function FromBaseUnit(Value As Decimal) As Decimal
            Return Value * KILOWATT_TO_KCALHOUR
         End Function

         Public Overrides Function ToBaseUnit(Value As Decimal) As Decimal
            Return Value / KILOWATT_TO_KCALHOUR
         End Function

         Public Overrides ReadOnly Property DecimalPrecisionBonus() As Integer
            Get
               Return 1
            End Get
         End Property

      End Class

      Protected Class mKiloJoulePerHour : Inherits Unit

         Public Sub New()
            MyBase.new("kJ/h", "KiloJoulePerHour")
         End Sub

         Public Overrides Function FromBaseUnit(Value As Decimal) As Decimal
            ' 1 kW is 3600 kJ/h, so 2 kW reads as 7200 kJ/h.
            Return Value * KILOWATT_TO_KILOJOULEHOUR
         End Function

         Public Overrides Function ToBaseUnit(Value As Decimal) As Decimal
            Return Value / KILOWATT_TO_KILOJOULEHOUR
         End Function

         Public Overrides ReadOnly Property DecimalPrecisionBonus() As Integer
            Get
               Return 0
            End Get
         End Property

      End Class

      Protected Class mKiloJoulePerMinute : Inherits Unit

         Public Sub New()
            MyBase.new("kJ/min", "KiloJoulePerMinute")
         End Sub

         Public Overrides Function FromBaseUnit(Value As Decimal) As Decimal
            ' 1 kW is 60 kJ/min, so 0.5 kW reads as 30 kJ/min.
            Return Value * KILOWATT_TO_KILOJOULEMINUTE
         End Function

         Public Overrides Function ToBaseUnit(Value As Decimal) As Decimal
            Return Value / KILOWATT_TO_KILOJOULEMINUTE
         End Function

         Public Overrides ReadOnly Property DecimalPrecisionBonus() As Integer
            Get
               Return 2
            End Get
         End Property

      End Class

      Protected Class mMegaJoulePerHour : Inherits Unit

         Public Sub New()
            MyBase.new("MJ/h", "MegaJoulePerHour")
         End Sub

         Public Overrides Function FromBaseUnit(Value As Decimal) As Decimal
            ' 1 kW is 3.6 MJ/h, so 10 kW reads as 36 MJ/h.
            Return Value * KILOWATT_TO_MEGAJOULEHOUR
         End Function

         Public Overrides Function ToBaseUnit(Value As Decimal) As Decimal
            Return Value / KILOWATT_TO_MEGAJOULEHOUR
         End Function

         Public Overrides ReadOnly Property DecimalPrecisionBonus() As Integer
            Get
               Return 2
            End Get
         End Property

      End Class

      Protected Class mBtuPerHour : Inherits Unit

         Public Sub New()
            MyBase.new("Btu/h", "BtuPerHour")
         End Sub

         Public Overrides Function FromBaseUnit(Value As Decimal) As Decimal
            Return Value * KILOWATT_TO_BTUHOUR
         End Function

         Public Overrides Function ToBaseUnit(Value As Decimal) As Decimal
            Return Value / KILOWATT_TO_BTUHOUR
         End Function

         Public Overrides ReadOnly Property DecimalPrecisionBonus() As Integer
            Get
               Return 0
            End Get
         End Property

      End Class

#End Region

   End Class

#End Region

End Class


''' <summary>
''' Energy per unit of mass, held as a base value in GJ per tonne. It is built directly or by
''' dividing a HeatLoad by a MassFlow.
''' </summary>
Public Class HeatLoadPerMass
   Inherits AMeasure


   Public Const Denotation As String = "Heat load per mass"

#Region " Overriding public property "

   Public Overrides ReadOnly Property GetBaseUnit As AMeasure.Unit
      Get
         Return Unit.BaseUnit
      End Get
   End Property

#End Region

#Region " Constructors "

   Public Sub New(ByVal Value As Decimal)
      Me.New(Value, Unit.BaseUnit)
   End Sub

   Public Sub New(ByVal Value As Decimal, ByVal Unit As Unit)
      MyBase.New(Value, Unit)
   End Sub

   'Copy constructor
   Public Sub New(ByVal Copie As HeatLoadPerMass)
      Me.New(Copie.Value, CType(Copie.mobjCurrentUnit, Unit))
   End Sub

   Public Sub New()
      Me.New(Decimal.Zero)
   End Sub

   'Heat load/mass constructor
   Public Sub New(ByVal Energy As HeatLoad, ByVal Mass As MassFlow)
      Me.New(Decimal.Zero)
      ' If either input is Nothing, the measure stays at 0 GJ/t rather than throwing.
      If Energy Is Nothing Or Mass Is Nothing Then Exit Sub
      ' Reading the load in GJ/h and the flow in t/h makes their quotient come out in GJ/t. For
      ' example, 10 GJ/h over 5 t/h gives 2.
      Dim decMass As Decimal = Mass(MassFlow.Unit.MetricTonPerHour)
      Dim decEnergy As Decimal = Energy(HeatLoad.Unit.GigaJoulePerHour)
      ' If the mass flow fails IsValidDenominator, which covers the division below, or the energy
      ' is not a valid number, the result stays at zero.
      If IsValidDenominator(decMass) And IsValidNumber(decEnergy) Then
         mdecValueBaseUnit = decEnergy / decMass
         mobjCurrentUnit = Unit.GJPerton
      End If
   End Sub

#End Region

#Region " Overriding methods "

   Public Overrides Function Clone() As Object
      Return New HeatLoadPerMass(Me)
   End Function

#End Region

#Region " Overloading operators "

   'decimal
   Public Overloads Shared Function Convert(ByVal value As Decimal, ByVal From As HeatLoadPerMass.Unit, ByVal [To] As HeatLoadPerMass.Unit) As Decimal
      If (From Is Nothing) Or ([To] Is Nothing) Then Return Decimal.MaxValue
      ' A missing unit gives Decimal.MaxValue; otherwise the value is converted through a
      ' temporary measure.
      Return (New HeatLoadPerMass(value, From))([To])
   End Function

   'double
   Public Overloads Shared Function Convert(ByVal value As Double, ByVal From As HeatLoadPerMass.Unit, ByVal [To] As HeatLoadPerMass.Unit) As Double
      If (From Is Nothing) Or ([To] Is Nothing) Then Return 7.922816251426434E+28
      Dim decInput As Decimal
      If Double.IsNaN(value) Then
         decInput = Decimal.MaxValue
      Else
         decInput = CType(value, Decimal)
      End If
      Dim objResult As HeatLoadPerMass = New HeatLoadPerMass(decInput, From)
      ' As with HeatLoad, the invalid marker read back in the From unit becomes Double.NaN.
      If objResult.Value = Decimal.MaxValue Then Return Double.NaN
      Return CType(objResult([To]), Double)
   End Function

#End Region

#Region " Unit definition "

   Public MustInherit Class Unit
      Inherits AMeasure.Unit

      Public Shared GJPerton As Unit = New mGJPerTon()
      Public Shared MMBtuPerton As Unit = New mMMBTUPerTon()

      ''' <summary>
      ''' Declared after GJPerton because shared fields are initialised in textual order.
      ''' </summary>
      Public Shared BaseUnit As Unit = GJPerton

      Private Const GJ_TO_MMBTU As Decimal = 0.94781712031332D

      Public Overrides ReadOnly Property AllUnits() As System.Collections.Generic.IEnumerable(Of AUnit)
         Get
            ' The list holds two units, so the CurrentUnitSymbol and CurrentUnitDenotation setters
            ' can only switch between GJ/t and MMBTU/t.
            Return New List(Of AUnit) From {GJPerton, MMBtuPerton}
         End Get
      End Property

      Default Public Overrides ReadOnly Property Grouping(ByVal Index As Integer) As System.Collections.Generic.IEnumerable(Of AUnit)
         Get
            ' The index is ignored; every grouping is the full list.
            Return AllUnits
         End Get
      End Property

      Private Sub New(ByVal Symbol As String, ByVal Denotation As String)
         MyBase.New(Symbol, Denotation)
         ' Both unit classes pass through this constructor, so each has a decimal precision bonus
         ' of 2.
         mintDecimalPrecisionBonus = 2
      End Sub

#Region " Implemented Units "

      Protected Class mGJPerTon : Inherits Unit

         Public Sub New()
           MyBase.new("GJ/t", "GigaJoulePerTon")
         End Sub

         Public Overrides Function FromBaseUnit(Value As Decimal) As Decimal
            Return Value
         End Function

         Public Overrides Function ToBaseUnit(Value As Decimal) As Decimal
            Return Value
         End Function
      End Class

      Protected Class mMMBTUPerTon : Inherits Unit

         Public Sub New()
           MyBase.new("MMBTU/t", "MMBTUPerTon")
         End Sub

         Public Overrides Function FromBaseUnit(Value As Decimal) As Decimal
            ' Multiplies by GJ_TO_MMBTU, so 2 GJ/t reads as about 1.8956 MMBTU/t; ToBaseUnit
            ' divides by the same factor.
            Return Value * GJ_TO_MMBTU
         End Function

         Public Overrides Function ToBaseUnit(Value As Decimal) As Decimal
            Return Value / GJ_TO_MMBTU
         End Function
      End Class

#End Region

   End Class

#End Region

End Class
