' Represents one heat-exchanger match between a named hot stream and a named cold stream, with its
' duty, cross-pinch and match-penalty loads and its selection flags, and keeps a copyable list of
' such matches in HeatExchangers. An instance can start empty, be copied from another exchanger,
' be filled from a structExchanger record, or be built from one ProcessStream paired with a
' utility name. UpdateExchanger later overwrites most fields from a record, reading the loads in
' the caller's default heat-load unit. The instance CalculateInneficiency validates temperatures
' and stores the shared calculation's result in CrossPinch, using whatever Duty the object holds
' at that moment. A shared counter, set through SetExchangerUniqueID, supplies the number in
' GenerateExchangerUniqueID.
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Util

Namespace HeatExchange.HeatExchanger
    Public Class HeatExchanger
        Inherits BaseEquipment

        ''' <summary>
        ''' Resource ids passed to ResourcesUtil.GetString; the ProcessStream constructor uses the
        ''' looked-up text as the name of the utility on the side opposite the stream.
        ''' </summary>
        Public Const STR_HOT_UTILITY As Integer = 1101
        Public Const STR_COLD_UTILITY As Integer = 974
        ''' <summary>
        ''' Resource id whose text becomes the prefix of every id built by
        ''' GenerateExchangerUniqueID.
        ''' </summary>
        Private Const STR_EXCHANGER_UNIQUE_ID As Integer = 9300
        ''' <summary>
        ''' Shared by all instances; zero counts as unset and is replaced by 1 on the next
        ''' GenerateExchangerUniqueID call.
        ''' </summary>
        Private Shared gintID As Integer

        Private mstrHotStreamName As String
        Private mstrColdStreamName As String
        Private mstrInconnu1 As String
        Private mstrInconnu2 As String
        ''' <summary>
        ''' Has no initializer, so it stays Nothing after the default constructor until another
        ''' constructor or the Duty setter assigns it; Equals and GetHashCode both allow Nothing
        ''' here.
        ''' </summary>
        Private mdblDuty As Units.HeatLoad
        Private mboolModuleGlobalChecked As Boolean
        Private mboolAnalysisChecked As Boolean
        Private mstrComment As String
        ''' <summary>
        ''' Cross-pinch and match-penalty loads start at 0 kW, so an exchanger that is never
        ''' calculated still holds a value here.
        ''' </summary>
        Private mdecCrossPinch As New Units.HeatLoad(0, Units.HeatLoad.Unit.KiloWatt)
        Private mdecMatchPenalty As New Units.HeatLoad(0, Units.HeatLoad.Unit.KiloWatt)
        Private mboolIsConvertedUnmatched As Boolean = False
        Private mboolIsExtractedExchanger As Boolean = False
        Private mboolEditedInModuleExchanger As Boolean = False

#Region "Constructors"
        ''' <summary>
        ''' Strings start empty rather than Nothing because Equals and GetHashCode call methods on
        ''' them directly; both checked flags start True.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            MyBase.EquipmentType = BaseEquipmentType.HEATEXCHANGER
            mstrColdStreamName = ""
            mstrHotStreamName = ""
            mstrInconnu1 = ""
            mstrInconnu2 = ""
            mstrComment = ""
            mboolAnalysisChecked = True
            mboolModuleGlobalChecked = True
            mboolIsConvertedUnmatched = False
            mboolIsExtractedExchanger = False
            mboolEditedInModuleExchanger = False
        End Sub

        ''' <summary>
        ''' Builds new HeatLoad objects from the source's Duty, CrossPinch and MatchPenalty rather
        ''' than storing the source's own instances; Clone and both HeatExchangers copy constructors
        ''' rely on this constructor.
        ''' </summary>
        Public Sub New(ByVal Exchanger As Framework.HeatExchange.HeatExchanger.HeatExchanger)
            Me.New()
            Name = Exchanger.Name
            IsValid = Exchanger.IsValid
            mstrColdStreamName = Exchanger.ColdStreamName
            mstrHotStreamName = Exchanger.HotStreamName
            mstrInconnu1 = Exchanger.Inconnu1
            mstrInconnu2 = Exchanger.Inconnu2
            mdblDuty = New Units.HeatLoad(Exchanger.Duty)
            mboolAnalysisChecked = Exchanger.AnalysisChecked
            mboolModuleGlobalChecked = Exchanger.ModuleGlobalChecked
            mboolIsConvertedUnmatched = Exchanger.IsConvertedUnmatched
            mdecCrossPinch = New Units.HeatLoad(Exchanger.CrossPinch)
            mdecMatchPenalty = New Units.HeatLoad(Exchanger.MatchPenalty)
            mstrComment = Exchanger.Comment
            mboolIsExtractedExchanger = Exchanger.IsExtractedExchanger
            mboolEditedInModuleExchanger = Exchanger.EditedInModuleExchanger
        End Sub

        ''' <summary>
        ''' The record's Selected flag becomes ModuleGlobalChecked, and CrossPinch and MatchPenalty
        ''' are read as kilowatts; AnalysisChecked, Inconnu1 and Inconnu2 keep the defaults set by
        ''' the parameterless constructor.
        ''' </summary>
        Public Sub New(ByVal ExchangerInfo As structExchanger)
            Me.New()
            Name = ExchangerInfo.ExchangerName
            mdblDuty = New Units.HeatLoad(ExchangerInfo.Duty)
            mstrHotStreamName = ExchangerInfo.HotStreamName
            mstrColdStreamName = ExchangerInfo.ColdStreamName
            mboolModuleGlobalChecked = ExchangerInfo.Selected
            mstrComment = ExchangerInfo.Comment
            mdecCrossPinch = New Units.HeatLoad(ExchangerInfo.CrossPinch, Units.HeatLoad.Unit.KiloWatt)
            mdecMatchPenalty = New Units.HeatLoad(ExchangerInfo.MatchPenalty, Units.HeatLoad.Unit.KiloWatt)
            mboolIsConvertedUnmatched = ExchangerInfo.IsUnmatchedStream
            mboolIsExtractedExchanger = ExchangerInfo.IsExtractedExchanger
            mboolEditedInModuleExchanger = ExchangerInfo.EditedInModuleExchanger
        End Sub

        ''' <summary>
        ''' The stream fills only its own side, chosen by IsHotStream, and the other side gets a
        ''' utility name; e.g. a hot stream named H1 gives HotStreamName H1 and ColdStreamName equal
        ''' to the text of resource STR_COLD_UTILITY. The exchanger is also marked as a converted
        ''' unmatched one.
        ''' </summary>
        Public Sub New(ByVal Stream As ProcessStream)
            Me.New()
            Name = Stream.Name
            mdblDuty = New Units.HeatLoad(Stream.Duty)
            mboolModuleGlobalChecked = Stream.ModuleGlobalChecked
            mboolIsConvertedUnmatched = True
            If Stream.IsHotStream Then
                mstrHotStreamName = Stream.Name
                mstrColdStreamName = ResourcesUtil.GetString(STR_COLD_UTILITY)
            Else
                mstrColdStreamName = Stream.Name
                mstrHotStreamName = ResourcesUtil.GetString(STR_HOT_UTILITY)
            End If
            mboolIsExtractedExchanger = Stream.IsExtractedStream
        End Sub

        ''' <summary>
        ''' A record equal to a default structExchanger leaves the object unchanged. Duty,
        ''' CrossPinch and MatchPenalty are all read in the unit DefaultUnits holds under its
        ''' HeatLoad key, which must be present; AnalysisChecked, Inconnu1 and Inconnu2 are not
        ''' touched.
        ''' </summary>
        Public Sub UpdateExchanger(ByVal Info As structExchanger, ByVal DefaultUnits As Util.Collections.SerializableSortedList(Of Units.enumUnitType, Units.AUnit))
            If Info.Equals(New structExchanger()) Then Exit Sub
            Name = Info.ExchangerName
            mdblDuty = New Units.HeatLoad(Info.Duty, CType(DefaultUnits(Units.enumUnitType.HeatLoad), Units.HeatLoad.Unit))
            mstrHotStreamName = Info.HotStreamName
            mstrColdStreamName = Info.ColdStreamName
            mboolModuleGlobalChecked = Info.Selected
            mstrComment = Info.Comment
            mdecCrossPinch = New Units.HeatLoad(Info.CrossPinch, CType(DefaultUnits(Units.enumUnitType.HeatLoad), Units.HeatLoad.Unit))
            mdecMatchPenalty = New Units.HeatLoad(Info.MatchPenalty, CType(DefaultUnits(Units.enumUnitType.HeatLoad), Units.HeatLoad.Unit))
            mboolIsConvertedUnmatched = Info.IsUnmatchedStream
            mboolIsExtractedExchanger = Info.IsExtractedExchanger
            mboolEditedInModuleExchanger = Info.EditedInModuleExchanger
        End Sub
#End Region

#Region "Properties"
        Public Property HotStreamName() As String
            Get
                Return mstrHotStreamName
            End Get
            Set(ByVal Value As String)
                mstrHotStreamName = Value
            End Set
        End Property

        Public Property ColdStreamName() As String
            Get
                Return mstrColdStreamName
            End Get
            Set(ByVal Value As String)
                mstrColdStreamName = Value
            End Set
        End Property

        Public Property Inconnu1() As String
            Get
                Return mstrInconnu1
            End Get
            Set(ByVal Value As String)
                mstrInconnu1 = Value
            End Set
        End Property

        Public Property Inconnu2() As String
            Get
                Return mstrInconnu2
            End Get
            Set(ByVal Value As String)
                mstrInconnu2 = Value
            End Set
        End Property

        ''' <summary>
        ''' The setter stores the given HeatLoad object itself, so later changes to that object show
        ''' up in this exchanger.
        ''' </summary>
        Public Property Duty() As Units.HeatLoad
            Get
                Return mdblDuty
            End Get
            Set(ByVal Value As Units.HeatLoad)
                mdblDuty = Value
            End Set
        End Property

        ''' <summary>
        ''' Loaded from a record's Selected flag and read by HeatExchangers.IsModuleGlobalChecked.
        ''' </summary>
        Public Property ModuleGlobalChecked() As Boolean
            Get
                Return mboolModuleGlobalChecked
            End Get
            Set(ByVal Value As Boolean)
                mboolModuleGlobalChecked = Value
            End Set
        End Property

        Public Property AnalysisChecked() As Boolean
            Get
                Return mboolAnalysisChecked
            End Get
            Set(ByVal Value As Boolean)
                mboolAnalysisChecked = Value
            End Set
        End Property

        Public Property Comment() As String
            Get
                Return mstrComment
            End Get
            Set(ByVal Value As String)
                mstrComment = Value
            End Set
        End Property

        ''' <summary>
        ''' Overwritten by the instance CalculateInneficiency, including a reset to 0 kW when its
        ''' temperatures fail validation.
        ''' </summary>
        Public Property CrossPinch() As Units.HeatLoad
            Get
                Return mdecCrossPinch
            End Get
            Set(ByVal Value As Units.HeatLoad)
                mdecCrossPinch = Value
            End Set
        End Property

        Public Property MatchPenalty() As Units.HeatLoad
            Get
                Return mdecMatchPenalty
            End Get
            Set(ByVal Value As Units.HeatLoad)
                mdecMatchPenalty = Value
            End Set
        End Property

        ''' <summary>
        ''' Set to True by the ProcessStream constructor.
        ''' </summary>
        Public Property IsConvertedUnmatched() As Boolean
            Get
                Return mboolIsConvertedUnmatched
            End Get
            Set(ByVal Value As Boolean)
                mboolIsConvertedUnmatched = Value
            End Set
        End Property

        Public Property IsExtractedExchanger() As Boolean
            Get
                Return mboolIsExtractedExchanger
            End Get
            Set(ByVal Value As Boolean)
                mboolIsExtractedExchanger = Value
            End Set
        End Property

        Public Property EditedInModuleExchanger() As Boolean
            Get
                Return mboolEditedInModuleExchanger
            End Get
            Set(ByVal Value As Boolean)
                mboolEditedInModuleExchanger = Value
            End Set
        End Property
#End Region

#Region "Shared Functions"
        ''' <summary>
        ''' Stops at the first value that fails IsValidNumber or is below -273; an empty argument
        ''' list returns True.
        ''' </summary>
        Private Overloads Function ValidateTemperatures(ByVal ParamArray Temperatures() As Decimal) As Boolean
            For Each dblTemperature As Decimal In Temperatures
                If IsValidNumber(dblTemperature) = False Then Return False
                If dblTemperature < -273 Then Return False
            Next

            Return True
        End Function

        ''' <summary>
        ''' DeltaTemperatureMinimum is not passed to ValidateTemperatures, but the shared overload
        ''' still checks it with IsValidNumber. A failed check resets CrossPinch to 0 kW instead of
        ''' keeping the old value.
        ''' </summary>
        Public Sub CalculateInneficiency(ByVal TemperatureHotIn As Decimal, ByVal TemperatureHotOut As Decimal, ByVal TemperatureColdIn As Decimal, ByVal TemperatureColdOut As Decimal, ByVal DeltaTemperatureMinimum As Decimal, ByVal PinchTemperature As Decimal)
            If ValidateTemperatures(TemperatureHotIn, TemperatureHotOut, TemperatureColdIn, TemperatureColdOut, PinchTemperature) = False Then
                mdecCrossPinch = New Units.HeatLoad(Decimal.Zero, Units.HeatLoad.Unit.KiloWatt)
            Else
                Me.mdecCrossPinch = CalculateInneficiency(TemperatureHotIn, TemperatureHotOut, TemperatureColdIn, _
                 TemperatureColdOut, DeltaTemperatureMinimum, PinchTemperature, Me.mdblDuty)
            End If
        End Sub

        ''' <summary>
        ''' Returns 0 kW when any input fails its validity check or any exception is raised, which
        ''' is first passed to ExceptionAppend. The hot-stream terms measure against
        ''' PinchTemperature + DeltaTemperatureMinimum / 2 and the cold-stream terms against
        ''' PinchTemperature - DeltaTemperatureMinimum / 2. Each term is Duty in kW divided by the
        ''' stream's full temperature span, multiplied by the span between one stream end and that
        ''' threshold.
        ''' </summary>
        Public Shared Function CalculateInneficiency(ByVal TemperatureHotIn As Decimal, ByVal TemperatureHotOut As Decimal, ByVal TemperatureColdIn As Decimal, ByVal TemperatureColdOut As Decimal, ByVal DeltaTemperatureMinimum As Decimal, ByVal PinchTemperature As Decimal, ByVal Duty As Units.HeatLoad) As Units.HeatLoad
            Try
                If IsValidNumber(TemperatureHotIn) = False Then Return New Units.HeatLoad(Decimal.Zero, Units.HeatLoad.Unit.KiloWatt)
                If IsValidNumber(TemperatureHotOut) = False Then Return New Units.HeatLoad(Decimal.Zero, Units.HeatLoad.Unit.KiloWatt)
                If IsValidNumber(TemperatureColdIn) = False Then Return New Units.HeatLoad(Decimal.Zero, Units.HeatLoad.Unit.KiloWatt)
                If IsValidNumber(TemperatureColdOut) = False Then Return New Units.HeatLoad(Decimal.Zero, Units.HeatLoad.Unit.KiloWatt)
                If IsValidNumber(DeltaTemperatureMinimum) = False Then Return New Units.HeatLoad(Decimal.Zero, Units.HeatLoad.Unit.KiloWatt)
                If IsValidNumber(PinchTemperature) = False Then Return New Units.HeatLoad(Decimal.Zero, Units.HeatLoad.Unit.KiloWatt)
                If Units.UnitUtil.IsValidNumber(Duty) = False Then Return New Units.HeatLoad(Decimal.Zero, Units.HeatLoad.Unit.KiloWatt)

                Dim decHHHS, decHHCS, decHCHS, decHCCS As Decimal
                ' Math.Max keeps this term at zero or above; when either IsValidDenominator check
                ' fails, the result is Nothing, which as a Decimal is zero.
                decHHHS = If(IsValidDenominator(TemperatureHotIn - TemperatureHotOut) = True And IsValidDenominator(TemperatureHotIn - PinchTemperature - DeltaTemperatureMinimum / 2) = True, Math.Max(Duty.Value(Units.HeatLoad.Unit.KiloWatt) / (TemperatureHotIn - TemperatureHotOut) * (TemperatureHotIn - PinchTemperature - DeltaTemperatureMinimum / 2), 0), Nothing)
                ' Same shape as the hot term, measured from the cold outlet down to the cold-side
                ' threshold and kept at zero or above.
                decHHCS = If(IsValidDenominator(TemperatureColdOut - TemperatureColdIn) = True And IsValidDenominator(TemperatureColdOut - PinchTemperature + DeltaTemperatureMinimum / 2) = True, Math.Max(Duty.Value(Units.HeatLoad.Unit.KiloWatt) / (TemperatureColdOut - TemperatureColdIn) * (TemperatureColdOut - PinchTemperature + DeltaTemperatureMinimum / 2), 0), Nothing)
                ' Math.Min keeps this term at zero or below, so it contributes only when the
                ' factor in the last parentheses is negative.
                decHCHS = If(IsValidDenominator(TemperatureHotIn - TemperatureHotOut) = True And IsValidDenominator(PinchTemperature + DeltaTemperatureMinimum / 2 - TemperatureHotOut) = True, Math.Min(Duty.Value(Units.HeatLoad.Unit.KiloWatt) / (TemperatureHotIn - TemperatureHotOut) * (PinchTemperature + DeltaTemperatureMinimum / 2 - TemperatureHotOut), 0), Nothing)
                ' Cold-side counterpart of the previous term, also kept at zero or below, with
                ' Nothing again meaning zero.
                decHCCS = If(IsValidDenominator(TemperatureColdOut - TemperatureColdIn) = True And IsValidDenominator(PinchTemperature - DeltaTemperatureMinimum / 2 - TemperatureColdIn) = True, Math.Min(Duty.Value(Units.HeatLoad.Unit.KiloWatt) / (TemperatureColdOut - TemperatureColdIn) * (PinchTemperature - DeltaTemperatureMinimum / 2 - TemperatureColdIn), 0), Nothing)

                ' Example, assuming every denominator check passes: hot 150→50, cold 30→130, ΔTmin
                ' 10, pinch 100, duty 1000 kW give 450, 350, min(550,0)=0 and min(650,0)=0, so the
                ' result is 450 - 350 + 0 - 0 = 100 kW.
                Return New Units.HeatLoad(decHHHS - decHHCS + decHCHS - decHCCS, Units.HeatLoad.Unit.KiloWatt)
            Catch UnexpectedExceptionOccured As Exception
                ExceptionAppend(UnexpectedExceptionOccured)
                Return New Units.HeatLoad(Decimal.Zero, Units.HeatLoad.Unit.KiloWatt)
            End Try
        End Function

        ''' <summary>
        ''' Every field is compared and the base comparison must also pass; any object that is not a
        ''' HeatExchanger is unequal.
        ''' </summary>
        Public Overrides Function Equals(ByVal other As Object) As Boolean

            If TypeOf (other) Is HeatExchanger = False Then Return False
            If other Is Nothing Then Return False
            If mstrHotStreamName.Equals(CType(other, HeatExchanger).HotStreamName) = False Then Return False
            If mstrColdStreamName.Equals(CType(other, HeatExchanger).ColdStreamName) = False Then Return False
            If mstrInconnu1.Equals(CType(other, HeatExchanger).Inconnu1) = False Then Return False
            If mstrInconnu2.Equals(CType(other, HeatExchanger).Inconnu2) = False Then Return False
            ' CrossPinch and MatchPenalty are compared only when this instance's value is
            ' not Nothing. Duty must match on both sides, Nothing included.
            If Object.Equals(mdblDuty, CType(other, HeatExchanger).Duty) = False Then Return False
            If mboolModuleGlobalChecked.Equals(CType(other, HeatExchanger).ModuleGlobalChecked) = False Then Return False
            If mboolAnalysisChecked.Equals(CType(other, HeatExchanger).AnalysisChecked) = False Then Return False
            If mstrComment.Equals(CType(other, HeatExchanger).Comment) = False Then Return False
            If mdecCrossPinch Is Nothing = False AndAlso mdecCrossPinch.Equals(CType(other, HeatExchanger).CrossPinch) = False Then Return False
            If mdecMatchPenalty Is Nothing = False AndAlso mdecMatchPenalty.Equals(CType(other, HeatExchanger).MatchPenalty) = False Then Return False
            If mboolIsConvertedUnmatched.Equals(CType(other, HeatExchanger).IsConvertedUnmatched) = False Then Return False
            If mboolIsExtractedExchanger.Equals(CType(other, HeatExchanger).IsExtractedExchanger) = False Then Return False
            If mboolEditedInModuleExchanger.Equals(CType(other, HeatExchanger).EditedInModuleExchanger) = False Then Return False
            If MyBase.Equals(other) = False Then Return False
            Return True
        End Function

        ''' <summary>
        ''' Combines the field hashes with XOR; Comment and Duty are mixed in only when they are not
        ''' Nothing, so a Nothing Duty adds nothing to the hash.
        ''' </summary>
        Public Overrides Function GetHashCode() As Integer
            Dim hash As Integer = MyBase.GetHashCode() Xor mstrHotStreamName.GetHashCode() Xor mstrColdStreamName.GetHashCode() Xor _
            mstrInconnu1.GetHashCode() Xor mstrInconnu2.GetHashCode() Xor mboolModuleGlobalChecked.GetHashCode() Xor mboolAnalysisChecked.GetHashCode() Xor _
             mdecCrossPinch.GetHashCode() Xor mdecMatchPenalty.GetHashCode() Xor _
            Me.mboolIsConvertedUnmatched.GetHashCode() Xor Me.mboolIsExtractedExchanger.GetHashCode() Xor Me.mboolEditedInModuleExchanger.GetHashCode()
            If mstrComment Is Nothing = False Then hash = hash Xor mstrComment.GetHashCode()
            If mdblDuty Is Nothing = False Then hash = hash Xor mdblDuty.GetHashCode()
            Return hash
        End Function

        ''' <summary>
        ''' CrossPinch, MatchPenalty and Duty get one decimal place; every other input type gets
        ''' zero.
        ''' </summary>
        Public Shared Function GetDecimalPrecision(ByVal InputType As enumHeatExchanger) As Integer
            Select Case InputType
                Case enumHeatExchanger.CrossPinch
                    Return 1
                Case enumHeatExchanger.MatchPenalty
                    Return 1
                Case enumHeatExchanger.Duty
                    Return 1
                Case Else
                    Return 0
            End Select
        End Function

        ''' <summary>
        ''' Goes through the copy constructor, so the clone holds its own HeatLoad objects.
        ''' </summary>
        Public Overrides Function Clone() As Object
            Return New HeatExchanger(Me)
        End Function

        ''' <summary>
        ''' Does not advance the counter, so only SetExchangerUniqueID moves it past 1; e.g. with
        ''' the counter at 0 it becomes 1 and the result is the resource text followed by "1".
        ''' </summary>
        Public Shared Function GenerateExchangerUniqueID() As String
            If gintID = 0 Then gintID = 1
            Return ResourcesUtil.GetString(STR_EXCHANGER_UNIQUE_ID) & _
            gintID.ToString
        End Function

        ''' <summary>
        ''' Any integer is accepted, including zero, which the next GenerateExchangerUniqueID call
        ''' turns into 1.
        ''' </summary>
        Public Shared Sub SetExchangerUniqueID(ByVal Value As Integer)
            gintID = Value
        End Sub

        ''' <summary>
        ''' An effluent hot side paired with a process cold side gives False; otherwise an effluent
        ''' on either side gives True, and no effluent gives False.
        ''' </summary>
        Public Shared Function IsExchangerContainUnmatchedEffluent(ByVal HotFluidType As StreamType.enumStreamType, ByVal ColdFluidType As StreamType.enumStreamType) As Boolean

            Dim HotStreamIsEffluent, ColdStreamIsEffluent, ColdStreamisProcess As Boolean
            HotStreamIsEffluent = ProcessStream.IsEffluent(HotFluidType)
            ColdStreamIsEffluent = ProcessStream.IsEffluent(ColdFluidType)
            ColdStreamisProcess = ProcessStream.IsProcess(ColdFluidType)

            If HotStreamIsEffluent = True And ColdStreamisProcess = True Then Return False
            If HotStreamIsEffluent = True Or ColdStreamIsEffluent = True Then Return True
            Return False

        End Function
#End Region

    End Class

    ''' <summary>
    ''' Typed equipment list of exchangers whose copy constructors copy each item, so the new list
    ''' holds separate exchanger objects.
    ''' </summary>
    Public Class HeatExchangers
        Inherits EquipmentList(Of HeatExchanger)

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' A Nothing source leaves the new list empty; otherwise each item is copied and added
        ''' through Add.
        ''' </summary>
        Public Sub New(ByVal Exchangers As HeatExchangers)
            Me.New()
            If Exchangers Is Nothing Then Exit Sub
            For Each Exchanger As HeatExchanger In Exchangers
                Add(New HeatExchanger(Exchanger))
            Next
        End Sub

        ''' <summary>
        ''' Copies each item straight into marrList instead of going through Add.
        ''' </summary>
        Public Sub New(ByVal List As IList(Of HeatExchanger))
            For Each Exchanger As HeatExchanger In List
                marrList.Add(New HeatExchanger(Exchanger))
            Next
        End Sub

        ''' <summary>
        ''' Each of these shared functions takes one exchanger and returns a Boolean, so it fits a
        ''' Predicate(Of HeatExchanger) for filtering a list.
        ''' </summary>
        Public Shared Function IsModuleGlobalChecked(ByVal Exchanger As HeatExchanger) As Boolean
            Return Exchanger.ModuleGlobalChecked
        End Function
        Public Shared Function IsExtractedHeatExchanger(ByVal Exchanger As HeatExchanger) As Boolean
            Return Exchanger.IsExtractedExchanger
        End Function
        Public Shared Function IsNotExtractedHeatExchanger(ByVal Exchanger As HeatExchanger) As Boolean
            Return Not IsExtractedHeatExchanger(Exchanger)
        End Function

    End Class
End Namespace
