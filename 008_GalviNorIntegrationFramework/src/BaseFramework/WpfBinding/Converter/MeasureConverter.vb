Imports GalviNor.Util

Imports GalviNor.Units
Imports GalviNor.Units.UnitUtil
Imports GalviNor.Util.Collections

Imports System.Xml.Serialization
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Exchanger
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.LanguageResources

Namespace BaseFramework.WpfBinding.Converter

    ''' <summary>
    ''' Warning brush only when the item is an EquipmentExchanger whose equipment implements
    ''' INTUEquipment and has a StreamName. Everything else is painted with the regular brush.
    ''' </summary>
    Public Class DivisionForegroundConverter : Inherits AOneWayConverter

        Private mobjRegularBrush As Windows.Media.Brush = Windows.Media.Brushes.Black
        Private mobjWarningBrush As Windows.Media.Brush = Windows.Media.Brushes.LightGoldenrodYellow

        Public Property RegularBrush As Windows.Media.Brush
            Get
                Return mobjRegularBrush
            End Get
            Set(ByVal value As Windows.Media.Brush)
                mobjRegularBrush = value
            End Set
        End Property

        Public Property WarningBrush As Windows.Media.Brush
            Get
                Return mobjWarningBrush
            End Get
            Set(ByVal value As Windows.Media.Brush)
                mobjWarningBrush = value
            End Set
        End Property

        Public Overrides Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object


            ' Each guard falls back to the regular brush, so other items, Nothing and incomplete
            ' exchangers draw normally.
            If Not TypeOf value Is EquipmentExchanger Then Return RegularBrush

            Dim objExchanger As EquipmentExchanger = value

            If objExchanger.Equipment Is Nothing Then Return RegularBrush

            If Not TypeOf objExchanger.Equipment Is HeatExchange.HeatExchanger.NTU.INTUEquipment Then Return RegularBrush

            Dim objNTUEquipment As HeatExchange.HeatExchanger.NTU.INTUEquipment = objExchanger.Equipment

            If IsNullOrEmptyString(objNTUEquipment.StreamName) Then Return RegularBrush
            
            Return mobjWarningBrush

        End Function


    End Class

    ''' <summary>
    ''' Set the visibility of the warning message
    ''' </summary> 
    Public Class WarningDivisionVisibilityConverter : Inherits AOneWayConverter

        ''' <summary>
        ''' Uses the same conditions as DivisionForegroundConverter, so the warning text shows
        ''' exactly when the warning colour does. Keep the two in step.
        ''' </summary>
        Public Overrides Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object

            ' Hidden, unlike Collapsed, keeps the message's layout space, so rows do not shift
            ' when it appears.
            If Not TypeOf value Is EquipmentExchanger Then Return Windows.Visibility.Hidden

            Dim objExchanger As EquipmentExchanger = value

            If objExchanger.Equipment Is Nothing Then Return Windows.Visibility.Hidden

            If Not TypeOf objExchanger.Equipment Is HeatExchange.HeatExchanger.NTU.INTUEquipment Then Return Windows.Visibility.Hidden

            Dim objNTUEquipment As HeatExchange.HeatExchanger.NTU.INTUEquipment = objExchanger.Equipment

            If IsNullOrEmptyString(objNTUEquipment.StreamName) Then Return Windows.Visibility.Hidden

            Return Windows.Visibility.Visible

        End Function

    End Class

    ''' <summary>
    ''' Convertion between different units are perform.
    ''' the bind measure must be a measure
    ''' </summary>
    ''' <remarks></remarks>
    Public Class MeasureConverter : Inherits AbstractMeasureConverter : Implements System.Windows.Data.IValueConverter

       
        ''' <summary>
        ''' ConvertBack updates this stored instance in place. The setter stores the result of
        ''' Clone, not the instance assigned.
        ''' </summary>
        Private mobjDefaultMeasure As Units.AMeasure

        Private mobjUnit As Units.AUnit

        ' The measure's own unit last displayed when there is no fixed or managed unit.
        Private mobjShownUnit As Units.AUnit

        ''' <summary>
        ''' This is the generic type of the measure to bind to the control.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property DefaultMeasure As Units.AMeasure

            Get
                Return mobjDefaultMeasure
            End Get

            Set(ByVal Value As Units.AMeasure)

                If Value Is Nothing Then
                    mobjDefaultMeasure = Nothing
                Else
                    mobjDefaultMeasure = Value.Clone
                End If

            End Set

        End Property

        ''' <summary>
        ''' Set the display unit, it should be compatible with the Default measure.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property Unit As Units.AUnit
            Get
                Return mobjUnit
            End Get
            Set(ByVal value As Units.AUnit)
                mobjUnit = value
            End Set
        End Property

        Public Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert

            Dim objMeasure As Units.AMeasure = Nothing 'Get the bound measure

            ' Any value that is not a measure, including Nothing, is shown as empty text.
            If Not TypeOf value Is Units.AMeasure Then Return "" Else objMeasure = value

            Dim objUnit As Units.AUnit = Nothing

            Dim strSymbol As String = ""

            ' With a unit delegate, the unit is looked up again on every call, so a unit change in
            ' the manager appears on the next refresh.
            If mfctGetUnitFor Is Nothing Then 'Use default unit (compare vs each Convert call to really test if the equipment is bound)
                objUnit = mobjUnit
            Else
                objUnit = mfctGetUnitFor(mobjEquipmentType, mintField)
                ' The unit is cached so that ConvertBack reads typed text in the same unit that
                ' was last displayed.
                mobjUnit = objUnit
            End If

            ' With neither a fixed nor a managed unit, the measure's own current unit is used.
            If objUnit Is Nothing Then 'No Fix Unit
                objUnit = SymbolToUnit(objMeasure.CurrentUnitSymbol, objMeasure.GetBaseUnit)
                mobjShownUnit = objUnit
            End If

            ' The symbol is appended only when requested, with a leading space, as in "12.5 kW".
            If mboolDisplayUnitSymbol Then strSymbol = String.Concat(" ", objUnit.Symbol)

            If Not IsNullOrEmptyString(mstrStringFormat) Then

                ' A StringFormat, when set, takes precedence over mintDecimalPrecision.
                Return objMeasure.Value(objUnit).ToString(mstrStringFormat) & strSymbol 'Use ToString to avoid rounding-off to numbers larger than float

            Else

                Return FormatNumber(objMeasure.Value(objUnit), mintDecimalPrecision, Nothing) & strSymbol

            End If

        End Function


        Public Function ConvertBack(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack

            ' Non-string input returns Nothing instead of a measure.
            If Not TypeOf value Is String Then Return Nothing

            Dim strVal As String = value

            Dim decVal As Decimal

            ' Text that does not parse under the current culture becomes Decimal.MaxValue. The bad
            ' entry then reaches the measure as a huge number instead of being dropped. For
            ' example, "abc" is stored as Decimal.MaxValue.
            If Not Decimal.TryParse(strVal, decVal) Then decVal = Decimal.MaxValue

            ' Without a fixed or managed unit, the typed number is read in the measure's own unit
            ' last displayed, or in the base unit if none was displayed yet. That unit is kept for
            ' later calls.
            If mobjUnit Is Nothing And Not mobjDefaultMeasure Is Nothing Then 'Use base unit if needed
                mobjUnit = If(mobjShownUnit, mobjDefaultMeasure.GetBaseUnit)
            End If

            ' Without a DefaultMeasure there is no template to fill. DoNothing leaves the source
            ' value unchanged.
            If Not mobjDefaultMeasure Is Nothing Then
                mobjDefaultMeasure.UpdateProperties(decVal, mobjUnit)
                ' The source gets a Clone, not the template that the next ConvertBack will
                ' overwrite.
                Return mobjDefaultMeasure.Clone
            Else
                Return Windows.Data.Binding.DoNothing
            End If


        End Function

        ''' <summary>
        ''' The owned measure is disposed only on an explicit Dispose. References are cleared in
        ''' both cases before the base runs.
        ''' </summary>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)

            If disposing Then
                If Not Me.mobjDefaultMeasure Is Nothing Then mobjDefaultMeasure.Dispose()
            End If

            mobjDefaultMeasure = Nothing
            mobjUnit = Nothing

            MyBase.Dispose(disposing)

        End Sub

    End Class

    ''' <summary>
    ''' Calculate the Decimal Tin for the given heat recovery stream and heat recovery exchanger
    ''' 
    '''<list type="bullet">Imput paramters
    '''<item>GUID of the Exchanger</item>
    '''<item>Calculated Heat Recovery Stream</item>
    '''</list>
    ''' </summary>
    ''' <remarks>The Tin is actualy the 
    ''' in bound temperature of the next Exchanger (If possible). Otherwise it is the In Bound temperature of the actual exchanger. <seealso cref="LinkedListNode(Of AHRExchanger).Previous" /></remarks>
    Public Class TinConverter : Inherits AbstractMeasureConverter : Implements System.Windows.Data.IMultiValueConverter

        Public Function Convert(ByVal values() As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert

            Dim objHRStream As HeatRecoveryStream = Nothing

            Dim uid As Guid

            Dim strSymbol As String = ""

            Dim objUnit As Units.AUnit

            Dim objNode As LinkedListNode(Of AHRExchanger)

            ' Values are matched by type, so binding order does not matter. If a type appears more
            ' than once, the last one wins.
            For Each Value In values

                If TypeOf Value Is HeatRecoveryStream Then

                    objHRStream = Value

                ElseIf TypeOf Value Is Guid Then
                    uid = Value
                End If

            Next

            ' A missing stream, or an exchanger not found on it, shows Decimal.MaxValue with 1
            ' decimal as a marker instead of throwing.
            If objHRStream Is Nothing Then Return FormatNumber(Decimal.MaxValue, 1, Nothing)

            objNode = objHRStream.Exchangers.Find(uid)

            If objNode Is Nothing Then Return FormatNumber(Decimal.MaxValue, 1, Nothing)

            'UnitSymbol
            If mfctGetUnitFor Is Nothing Then
                ' Without a unit delegate, the unit of the stream's initial temperature is used.
                objUnit = UnitUtil.SymbolToUnit(objHRStream.InitialTemperature.CurrentUnitSymbol, objHRStream.InitialTemperature.GetBaseUnit)

            Else
                objUnit = mfctGetUnitFor(mobjEquipmentType, mintField)
            End If

            strSymbol = objUnit.Symbol

            ' Tin of an exchanger is the cold-side outlet of the exchanger before it on the
            ' stream.
            objNode = objNode.Previous

            If mboolDisplayUnitSymbol Then strSymbol = String.Concat(" ", objUnit.Symbol)

            ' Example: a stream starts at 20 and exchanger A raises the cold side to 35. A shows
            ' 20, and the exchanger after A shows 35.
            If objNode Is Nothing Then 'First extreem of the LinkedList return the InitialTemperature

                Return FormatNumber((objHRStream.InitialTemperature.Value(objUnit)), mintDecimalPrecision, Nothing) & strSymbol

            Else

                Return FormatNumber((objNode.Value.ColdSide.FinalTemperature.Value(objUnit)), mintDecimalPrecision, Nothing) & strSymbol

            End If


        End Function

        ''' <summary>
        ''' One-way only: nothing is written back to the bound values.
        ''' </summary>
        Public Function ConvertBack(ByVal value As Object, ByVal targetTypes() As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack

            Return Nothing

        End Function


    End Class

    ''' <summary>
    ''' This converter return the heat exchangable between the Exchanger and the Heat Recovery Stream
    ''' </summary>
    ''' <remarks></remarks>
    Public Class ExchangerEnergyConverter : Inherits AbstractMeasureConverter : Implements System.Windows.Data.IMultiValueConverter
        ''' <summary>
        '''  The values must be:
        ''' <list type="bullet">
        ''' <item>phrase to append to the string ex: Energy </item>
        ''' <item>The Heat Recovery Stream that has been calculated </item>
        ''' <item>The exchanger ID to uo will need the energy delivered by the Heat Recovery Stream</item>
        ''' </list>
        ''' </summary>
        ''' <param name="values">As stated in the details</param>
        ''' <param name="targetType"></param>
        ''' <param name="parameter"></param>
        ''' <param name="culture"></param>
        ''' <returns>Energy Measured string</returns>
        ''' <remarks></remarks>
        Public Function Convert(ByVal values() As System.Object, ByVal targetType As System.Type, ByVal parameter As System.Object, ByVal culture As System.Globalization.CultureInfo) As System.Object Implements System.Windows.Data.IMultiValueConverter.Convert

            Dim strPrefix As String = ""

            Dim objHRStream As HeatRecoveryStream = Nothing
            Dim objExchanger As AHRExchanger = Nothing

            ' Values are matched by type, in any order. The last value of each type wins.
            For Each Value In values

                If TypeOf Value Is String Then

                    strPrefix = Value

                ElseIf TypeOf Value Is HeatRecoveryStream Then

                    objHRStream = Value

                ElseIf TypeOf Value Is AHRExchanger Then
                    objExchanger = Value
                End If

            Next

            ' Or evaluates both sides, which is fine because both are plain Nothing tests.
            If objHRStream Is Nothing Or objExchanger Is Nothing Then
                Return FormatNumber(Decimal.MaxValue, 1, Nothing)
            End If

            ' Unlike MeasureConverter, there is no fallback unit. Without a unit delegate the text
            ' is empty.
            If mfctGetUnitFor Is Nothing Then
                Return ""
            End If

            Dim strSymbol As String = ""

            Dim objUnit As Units.AUnit = mfctGetUnitFor(mobjEquipmentType, mintField)

            If mboolDisplayUnitSymbol Then strSymbol = String.Concat(" ", objUnit.Symbol)

            ' The energy is looked up on the stream by the exchanger's GUID, not by its position
            ' in the list.
            Return FormatNumber(objHRStream.GetExchangerEnergy(objExchanger.GUID).Value(objUnit), mintDecimalPrecision, Nothing) & strSymbol

        End Function


        Public Function ConvertBack(ByVal value As Object, ByVal targetTypes() As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack
            Return Nothing
        End Function
    End Class

    ''' <summary>
    ''' Set Non-available equipment in the exchangers as gray
    ''' </summary>
    ''' <remarks></remarks>
    Public Class DivisionImageConverter : Inherits AOneWayConverter

        Private mboolAlwaysInColor As Boolean = False

        ''' <summary>
        ''' Return always the equipment image in color and ignore the is available for preheating status
        ''' </summary> 
        ''' <remarks></remarks>
        Public Property AlwaysInColor As Boolean
            Get
                Return mboolAlwaysInColor
            End Get
            Set(ByVal value As Boolean)
                mboolAlwaysInColor = value
            End Set
        End Property


        Public Overrides Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object

            If TypeOf value Is EquipmentExchanger Then

                Dim objExchanger As EquipmentExchanger = value
                Dim objEquipment As BaseEquipment = objExchanger.Equipment

                ' An exchanger whose equipment is not set yet has no image.
                If objEquipment Is Nothing Then Return ""

                ' Greyed only when the exchanger is unavailable for preheating and AlwaysInColor
                ' is False.
                If Not objExchanger.IsAvailableForPreheating() And Not mboolAlwaysInColor Then

                    Try

                        ' BitmapImage is loaded from a URI, so the processed bitmap is written to
                        ' a temp file first.
                        Dim strTempFiles As String = System.IO.Path.GetTempFileName

                        Dim objBitmap As New System.Drawing.Bitmap(BaseMainController.EquipmentTypetoImage(objEquipment.EquipmentType, enumImageSize._16x16pixel))

                        objBitmap = Util.Image.Image.ToGrayScale(objBitmap)

                        objBitmap = Util.Image.Image.SetImageTransparency(objBitmap, 120)

                        objBitmap.Save(strTempFiles)

                        Dim BtmSource As New Windows.Media.Imaging.BitmapImage

                        BtmSource.BeginInit()

                        BtmSource.UriSource = New Uri(strTempFiles, UriKind.RelativeOrAbsolute)

                        ' Read whole at EndInit, so the temp file is not needed after it.
                        BtmSource.CacheOption = Windows.Media.Imaging.BitmapCacheOption.OnLoad

                        BtmSource.EndInit()

                        System.IO.File.Delete(strTempFiles)

                        Return BtmSource

                    Catch ex As Exception
                        ' On any failure the error is recorded and the coloured image below is
                        ' returned instead.
                        Util.ExceptionAppend(ex)
                    End Try

                End If

                ' Image sources are returned as relative path strings, not image objects.
                Return "../../../" & BaseMainController.EquipmentTypetoImageSource(objEquipment.EquipmentType)

            ElseIf TypeOf value Is HotUtilityExchanger Or TypeOf value Is OtherHeatRecoveryExchanger Then

                ' Hot utility and other heat-recovery exchangers all share the cooling system
                ' image.
                Return "../../../" & BaseMainController.EquipmentTypetoImageSource(BaseEquipmentType.COOLINGSYSTEM)

            Else

                Return ""

            End If

        End Function

    End Class

    ''' <summary>
    ''' Used to create a specific unit helper a converter.
    ''' Specify an equipment type and a measure variable type that we need in the bind control
    ''' </summary>
    ''' <remarks></remarks>
    Public Class UnitConverter : Implements IDisposable, System.Windows.Data.IValueConverter

        Private mfctGetUnitFor As AUnitManager.GetUnitForDelegate = Nothing

        Private mfctSetUnitFor As AUnitManager.SetUnitForDelegate = Nothing

        Private mobjEquipmentType As BaseEquipmentType = BaseEquipmentType.NONE
        ''' <summary>
        ''' Stays -1 until Field is set.
        ''' </summary>
        Private mintField As Integer = -1 'AUnitManager.UnitVariable

        Public Property EquipmentType As BaseEquipmentType
            Get
                Return mobjEquipmentType
            End Get
            Set(ByVal value As BaseEquipmentType)
                mobjEquipmentType = value
            End Set
        End Property


        Public Property Field() As Integer
            Get
                Return mintField
            End Get
            Set(ByVal value As Integer)
                mintField = value
            End Set

        End Property

        Public Property GetUnitFor As AUnitManager.GetUnitForDelegate
            Get
                Return mfctGetUnitFor
            End Get

            Set(ByVal value As AUnitManager.GetUnitForDelegate)
                mfctGetUnitFor = value
            End Set
        End Property

        Public Property SetUnitFor As AUnitManager.SetUnitForDelegate
            Get
                Return mfctSetUnitFor
            End Get
            Set(ByVal value As AUnitManager.SetUnitForDelegate)
                mfctSetUnitFor = value
            End Set
        End Property

        Public Sub New()


        End Sub

        ''' <summary>
        ''' Returns the unit configured for EquipmentType and Field. Without a delegate it returns
        ''' Nothing.
        ''' </summary>
        Public Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
            If mfctGetUnitFor Is Nothing Then Return Nothing
            Return mfctGetUnitFor(mobjEquipmentType, mintField)
        End Function

        ''' <summary>
        ''' The chosen unit is pushed back through SetUnitFor and also returned, so the target keeps
        ''' it.
        ''' </summary>
        Public Function ConvertBack(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
            If mfctSetUnitFor Is Nothing Then Return Nothing
            If Not TypeOf value Is AUnit Then Return Nothing
            mfctSetUnitFor(mobjEquipmentType, mintField, value)
            Return TryCast(value, AUnit)
        End Function

#Region "IDisposable Support"
        Private disposedValue As Boolean ' To detect redundant calls

        ' IDisposable
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            If Not Me.disposedValue Then
                If disposing Then
                End If

                ' Clearing the delegates drops the references they hold to their target objects.
                mfctGetUnitFor = Nothing
                mfctSetUnitFor = Nothing

            End If
            Me.disposedValue = True
        End Sub

        ' This code added by Visual Basic to correctly implement the disposable pattern.
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

#End Region

    End Class

    ''' <summary>
    ''' Convert the string representing the substance in the selected substanceState to a substance object
    ''' </summary>
    ''' <remarks></remarks>
    Public Class SubstanceConverter : Implements System.Windows.Data.IValueConverter

        Private mobjSubstanceState As HeatExchange.Stream.StreamType.enumStreamType

        Public Property SubstanceState() As HeatExchange.Stream.StreamType.enumStreamType
            Get
                Return mobjSubstanceState
            End Get
            Set(ByVal value As HeatExchange.Stream.StreamType.enumStreamType)
                mobjSubstanceState = value
            End Set
        End Property

        ''' <summary>
        ''' A value that is not an ASubstance fails this conversion. Nothing passes and ends in the
        ''' final Else.
        ''' </summary>
        Public Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
            Dim obj As HeatExchange.Stream.Substance.ASubstance = value

            If TypeOf obj Is HeatExchange.Stream.Substance.GasSubstance Then
                Return HeatExchange.Stream.Substance.GasSubstance.ParseSubstance(obj.ToString)
            ElseIf TypeOf obj Is HeatExchange.Stream.Substance.LiquidSubstance Then
                Return HeatExchange.Stream.Substance.LiquidSubstance.ParseSubstance(obj.ToString)
            ElseIf TypeOf obj Is HeatExchange.Stream.Substance.SolidSubstance Then
                Return HeatExchange.Stream.Substance.SolidSubstance.ParseSubstance(obj.ToString)
            Else
                Return Nothing
            End If
        End Function

        Public Function ConvertBack(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
            ' The value is read as an integer through CInt and looked up in the inventory for the
            ' selected SubstanceState.
            Return HeatExchange.Stream.Substance.SubstancesInventory.GetInventory.GetSubstance(mobjSubstanceState, CInt(value))
        End Function
    End Class

    ''' <summary>
    ''' Converter to bind the NTU radioboutons groups
    ''' </summary>
    ''' <remarks></remarks>
    Public Class UseNTUConverter : Implements System.Windows.Data.IMultiValueConverter : Implements IDisposable

        Private mobjExchanger As EquipmentExchanger = Nothing

        ''' <summary>
        ''' The last exchanger seen is remembered so that ConvertBack can write to it. A converter
        ''' shared by several bindings writes to whichever converted last.
        ''' </summary>
        Public Function Convert(ByVal values() As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert
            Dim objEquipmentExchanger As EquipmentExchanger = Nothing

            For Each Item In values
                If TypeOf Item Is EquipmentExchanger Then objEquipmentExchanger = Item
            Next

            If objEquipmentExchanger Is Nothing Then Return False

            mobjExchanger = objEquipmentExchanger

            Return objEquipmentExchanger.UseNTUMethod

        End Function

        Public Function ConvertBack(ByVal value As Object, ByVal targetTypes() As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack

            If Not TypeOf value Is Boolean Then Return Nothing

            ' New Object(0) {} is a one-element array whose element is Nothing.
            If mobjExchanger Is Nothing Then Return New Object(0) {}

            Dim boolVal As Boolean = value

            mobjExchanger.UseNTUMethod = boolVal

            ' The exchanger itself is returned as the single source value after its flag is set.
            Return New Object() {mobjExchanger}

        End Function

#Region "IDisposable Support"
        Private disposedValue As Boolean ' To detect redundant calls

        ' IDisposable
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            If Not Me.disposedValue Then
                If disposing Then
                End If

                ' The exchanger reference is released so the converter does not keep it alive.
                mobjExchanger = Nothing

            End If
            Me.disposedValue = True
        End Sub

        ' This code added by Visual Basic to correctly implement the disposable pattern.
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

#End Region

    End Class

End Namespace
