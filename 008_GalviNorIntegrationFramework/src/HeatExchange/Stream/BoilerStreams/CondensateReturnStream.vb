Imports GalviNor.Units
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Exchanger
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Substance

Namespace HeatExchange.Stream.BoilerStreams
    ''' <summary>
    ''' Condensate part of a boiler feedwater loop. Its name is the feedwater name followed by the
    ''' condensate-return suffix.
    ''' </summary>
    Public Class CondensateReturnStream
        Inherits FeedwaterLoopElement


#Region "Constants"

        Public Const CONDENSATE_RETURN_SUFFIX As Integer = 5114


#End Region

#Region "Constructor"

        ''' <summary>
        ''' Create a heat recovery stream by using its equipment name
        ''' </summary>
        ''' <remarks></remarks>
        Sub New()
            ' Uses the implicit base constructor, which sets water as the substance and
            ' ProcessLiquid as the stream type.
            _XsiType = "CondensateReturnStream"
            InitializeObject()
        End Sub

        Sub New(ByVal Name As String)
            MyBase.New(Name)
            _XsiType = "CondensateReturnStream"
            InitializeObject()
            ' A named stream always starts with no exchangers.
            Exchangers.Clear()
        End Sub

        ''' <summary>
        ''' The copy constructors do not call InitializeObject. Copied temperatures and display
        ''' state are kept.
        ''' </summary>
        Sub New(ByVal Stream As CondensateReturnStream)
            MyBase.New(Stream)
            _XsiType = "CondensateReturnStream"
        End Sub

        Sub New(ByVal Stream As HeatRecoveryStream)
            MyBase.New(Stream)
            _XsiType = "CondensateReturnStream"
        End Sub


#End Region


        Public Overrides ReadOnly Property FeedwaterName As String
            Get
                ' Removes every occurrence of " " plus the suffix text from the name, using the
                ' current resource language.
                Return Name.Replace(" " & ResourcesUtil.GetString(CONDENSATE_RETURN_SUFFIX), "")
            End Get
        End Property


        ''' <summary>
        ''' Deep Copy
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function Clone() As Object
            Return New CondensateReturnStream(Me)
        End Function

        ''' <summary>
        ''' Override of Equals method (considers type and attributes of the object)
        ''' </summary>
        ''' <param name="other"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function Equals(ByVal other As Object) As Boolean
            ' The type check comes first, so a make-up or feedwater stream with the same
            ' attributes is never equal to this one.
            Dim otherStream As CondensateReturnStream = TryCast(other, CondensateReturnStream)
            If otherStream Is Nothing Then
                Return False
            End If
            Return MyBase.Equals(other)
        End Function

        Public Shared Function GenerateCondensateReturnName(ByVal FeedwaterName As String) As String
            ' The suffix is always taken in the default language, so the generated name does not
            ' depend on the display language.
            Return FeedwaterName & " " & ResourcesUtil.GetString(CONDENSATE_RETURN_SUFFIX, LanguageSelection.Default)
        End Function

        ''' <summary>
        ''' Override of GetHashCode containing type and attributes of the object
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function GetHashCode() As Integer
            ' Equals adds only a type check, so the base hash stays consistent with it.
            Return MyBase.GetHashCode()
        End Function


        ''' <summary>
        ''' The reheat heat stream propertie's default flow rate is the condensate return exchanger's heat load
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        Public Function HeatInCondensateReturn(ByVal GetHeatRecoveryStream As HeatRecovery.HeatRecoveryDelegates.GetHeatRecoveryStreamDelegate) As HeatLoad
            If GetHeatRecoveryStream Is Nothing Then
                Return HeatLoad.Null
            End If

            ' The make-up stream is looked up by name. Nothing from the delegate gives a null heat
            ' load.
            Dim makeUpStream As HeatRecoveryStream = GetHeatRecoveryStream(MakeUpName)

            If makeUpStream Is Nothing Then
                Return HeatLoad.Null
            End If

            If Not UnitUtil.AreValidNumbers(InitialTemperature, makeUpStream.InitialTemperature, FlowRate, Substance.Cp) Then
                Return HeatLoad.Null
            End If

            ' Heat between the condensate's initial temperature and the make-up's initial
            ' temperature. With the defaults, 95 °C and 10 °C give 85 K. At 1 kg/s and Cp 4.18
            ' kJ/(kg·K) that is about 355 kW.
            Return New HeatLoad(FlowRate, Substance.Cp, InitialTemperature, makeUpStream.InitialTemperature)
        End Function

        ''' <summary>
        ''' Hides the stream from display and sets its default temperatures
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub InitializeObject()
            CanBeDisplayed = False
            ' Final equals initial, so a new stream has no temperature change until it is set.
            InitialTemperature = New Temperature(95, Temperature.Unit.Celsius)
            FinalTemperature = InitialTemperature.Clone
        End Sub


        ''' <summary>
        ''' Adds if necessary errors or warnings depending on the exchanger and equipment temperature out comparison
        ''' </summary>
        ''' <param name="ErrorStack"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function ValidateEquipment(ByVal NameSuffix As String, Optional ByVal ErrorStack As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem)

            ErrorStack = MyBase.ValidateEquipment(NameSuffix, ErrorStack)

            Return ErrorStack

        End Function


    End Class
End Namespace
