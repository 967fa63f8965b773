Imports GalviNor.Units
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Exchanger
Imports GalviNor.Integration.Framework.HeatExchange.Stream.Substance

Namespace HeatExchange.Stream.BoilerStreams
    ''' <summary>
    ''' Make-up water part of a boiler feedwater loop. Its name is the feedwater name followed by
    ''' the make-up suffix.
    ''' </summary>
    Public Class MakeUpStream
        Inherits FeedwaterLoopElement


#Region "Constants"

        Public Const MAKEUP_SUFFIX As Integer = 5113


#End Region

#Region "Constructor"

        ''' <summary>
        ''' Create a heat recovery stream by using its equipment name
        ''' </summary>
        ''' <remarks></remarks>
        Sub New()
            _XsiType = "MakeUpStream"
            InitializeObject()
        End Sub

        ''' <summary>
        ''' A named stream starts with no exchangers. It is given the default make-up temperature.
        ''' </summary>
        Sub New(ByVal Name As String)
            MyBase.New(Name)
            _XsiType = "MakeUpStream"
            InitializeObject()
            Exchangers.Clear()
        End Sub

        ''' <summary>
        ''' The copy constructors skip InitializeObject, so copied temperatures and display state
        ''' are kept.
        ''' </summary>
        Sub New(ByVal Stream As MakeUpStream)
            MyBase.New(Stream)
            _XsiType = "MakeUpStream"
        End Sub

        Sub New(ByVal Stream As HeatRecoveryStream)
            MyBase.New(Stream)
            _XsiType = "MakeUpStream"
        End Sub


#End Region


        Public Overrides ReadOnly Property FeedwaterName As String
            Get
                ' Removes every occurrence of " " plus the make-up suffix, using the current
                ' resource language.
                Return Name.Replace(" " & ResourcesUtil.GetString(MAKEUP_SUFFIX), "")
            End Get
        End Property


        ''' <summary>
        ''' Deep Copy
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function Clone() As Object
            Return New MakeUpStream(Me)
        End Function

        ''' <summary>
        ''' Override of Equals method (considers type and attributes of the object)
        ''' </summary>
        ''' <param name="other"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function Equals(ByVal other As Object) As Boolean
            ' A stream of any other type, even with identical attributes, is never equal.
            Dim otherStream As MakeUpStream = TryCast(other, MakeUpStream)
            If otherStream Is Nothing Then
                Return False
            End If
            Return MyBase.Equals(other)
        End Function

        Public Shared Function GenerateMakeUpName(ByVal FeedwaterName As String) As String
            ' Always uses the default-language suffix. Names stored in streams and exchangers stay
            ' the same whatever the display language.
            Return FeedwaterName & " " & ResourcesUtil.GetString(MAKEUP_SUFFIX, LanguageSelection.Default)
        End Function

        ''' <summary>
        ''' Override of GetHashCode containing type and attributes of the object
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function GetHashCode() As Integer
            ' Equals adds only a type check, so the base hash remains consistent.
            Return MyBase.GetHashCode()
        End Function


        ''' <summary>
        ''' Hides the stream from display and sets its default temperatures
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub InitializeObject()
            CanBeDisplayed = False
            ' Make-up water defaults to 10 °C. Final equals initial, so there is no temperature
            ' change until set.
            InitialTemperature = New Temperature(10, Temperature.Unit.Celsius)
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
