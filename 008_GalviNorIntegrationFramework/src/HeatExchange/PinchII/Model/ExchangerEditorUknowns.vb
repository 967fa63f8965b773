Namespace HeatExchange.PinchII.Model

    ''' <summary>Represents an object defining unknowns for an exchanger object</summary>
    ''' <remarks>
    ''' Defines the parameters which can be assumed known for a heat exchanger
    ''' <list type="number">
    ''' <item>COLDTIN - cold inlet temperature</item>
    ''' <item>COLDTOUT - cold outlet temperature</item>
    ''' <item>HOTTIN - hot inlet temperature</item>
    ''' <item>HOTTOUT - hot outlet temperature</item>
    ''' <item>DUTY - duty</item>
    ''' <item>AREA - area</item>
    ''' </list>
    ''' </remarks>
    Public Class ExchangerEditorUknowns : Inherits Unknowns

        '**************************************************************************************************
        '*   Public Methods, Properties, Events (implementation of abstract and interface methods) and Overrides
        '**************************************************************************************************

#Region " PROPERTIES "

        ''' <summary>Provides current <see cref="UnknownFlags">Value</see></summary>
        ''' <value>A UnknownFlags <see cref="UknownFlags">value</see></value>
        ''' <returns>A UnknownFlags <see cref="UknownFlags">value</see></returns>
        Public Property Value As UnknownFlags
            Get
                Return _Value
            End Get
            Set(ByVal value As UnknownFlags)
                ' Notifies only on a real change, so SetOn of a bit already on, or Clear on an
                ' empty mask, raises no PropertyChanged. StreamUnknown notifies on every
                ' assignment.
                If value <> _Value Then
                    _Value = value
                    Me.NotifyPropertyChanged(PROPERTY_VALUE)
                End If
            End Set
        End Property
        ''' <summary>
        ''' The value 1 is never a named flag: ColdTin = 2 up to Area = 64, so HotTout Or Area is
        ''' stored as 80. Duty is 32 here but 8 in StreamUnknown, so masks cannot be passed between
        ''' the two classes.
        ''' </summary>
        Private _Value As UnknownFlags = UnknownFlags.None
        Private Const PROPERTY_VALUE As String = "Value"

        ''' <summary>Flags on this indicate parameters which can be computed for a heat exchanger</summary>
        <Flags()>
        <System.Xml.Serialization.XmlType("ExchangerEditorUnknownFlags")>
        Enum UnknownFlags As Short
            ''' <summary>No unknowns</summary>
            None = 0
            ''' <summary>Cold stream inlet temperature</summary>
            ColdTin = 1 << 1
            ''' <summary>Cold stream outlet temperature</summary>
            ColdTout = 1 << 2
            ''' <summary>Hot stream inlet temperature</summary>
            HotTin = 1 << 3
            ''' <summary>Hot stream outlet temperature</summary>
            HotTout = 1 << 4
            ''' <summary>Exchanger duty</summary>
            Duty = 1 << 5
            ''' <summary>Exchanger area</summary>
            Area = 1 << 6
        End Enum

#End Region

#Region " CONSTRUCTOR "

        ''' <summary>Creates a new instance of an exchanger unknowns record</summary>
        ''' <remarks>Initializes <see cref="Value">value</see> to none</remarks>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>Creates a new instance of exchanger unknowns record by copying values from an existing instance.</summary>
        ''' <param name="copy">The exchanger unknowns record instance to be copied.</param>
        Protected Sub New(ByVal copy As ExchangerEditorUknowns)
            ' Copying a None source raises nothing, since the setter sees no change. Any other
            ' value notifies this new instance, which has no subscribers yet.
            MyBase.New()

            'properties
            Me.Value = copy.Value

        End Sub

#End Region

#Region " OVERRIDES "

        ''' <summary>
        '''   Check whether the bits in a flag are all off.
        ''' </summary>
        ''' <param name="flags">   The flags to test.
        ''' </param>
        ''' <returns><c>true</c> if all the bits are off for all flags tested, <c>false</c> otherwise.</returns>
        Public Overrides Function AreOff(ByVal ParamArray flags() As Short) As Boolean
            If flags Is Nothing Then
                Return True
            End If

            ' A combined flag must be fully on to fail this test, so mask 2 with ColdTin Or
            ' ColdTout (6) still counts as off. None (0) always fails it.
            For Each flag As ExchangerEditorUknowns.UnknownFlags In flags
                If Me.IsOn(flag) Then
                    Return False
                End If
            Next

            Return True
        End Function

        ''' <summary>
        '''   Check whether the bits in a flag are all on.
        ''' </summary>
        ''' <param name="flags">   The flags to test.
        ''' </param>
        ''' <returns><c>true</c> if all the bits are on for all flags tested, <c>false</c> otherwise.</returns>
        Public Overrides Function AreOn(ByVal ParamArray flags() As Short) As Boolean
            If flags Is Nothing Then
                Return True
            End If

            ' A flag fails when any of its bits is clear. None (0) never fails.
            For Each flag As ExchangerEditorUknowns.UnknownFlags In flags
                If Me.IsOff(flag) Then
                    Return False
                End If
            Next

            Return True
        End Function

        ''' <summary>
        '''   Create a clone of this exchanger unknowns record
        ''' </summary>
        ''' <returns> An exact copy of <c>this</c></returns>
        ''' <seealso cref="System.ICloneable" />
        Public Overrides Function Clone() As Object
            ' The copy is a new object with no PropertyChanged subscribers.
            Return New ExchangerEditorUknowns(Me)
        End Function

        ''' <summary>
        ''' get the total number of settings which are on
        ''' </summary>
        ''' <returns>number of flags set on</returns>
        Public Overrides Function CountFlagsOn() As Integer

            Dim iResult As Integer = 0

            For Each iU As Short In [Enum].GetValues(GetType(ExchangerEditorUknowns.UnknownFlags))
                ' IsOn(0) is always true, so None would add one to every count. Bits with no enum
                ' name are never counted.
                If iU = 0 Then '0 is for Nothing / None
                    Continue For
                Else
                    If Me.IsOn(iU) Then
                        iResult += 1
                    End If
                End If
            Next iU

            Return iResult

        End Function

        ''' <summary>
        ''' Evaluate equality
        ''' </summary>
        ''' <param name="obj">Object to evaluate against</param>
        ''' <returns>True if equals and false otherwise</returns>
        Public Overrides Function Equals(ByVal obj As Object) As Boolean

            ' Only another ExchangerEditorUknowns can match, so a StreamUnknown with the same mask
            ' is unequal.
            Dim lRes As ExchangerEditorUknowns = TryCast(obj, ExchangerEditorUknowns)

            If lRes Is Nothing Then Return False
            If Not (Me.Value = lRes.Value) Then Return False

            Return True
        End Function

        ''' <summary>
        ''' Get an hash code for this instance
        ''' </summary>
        ''' <returns>Hash code value for current instance of object</returns>
        Public Overrides Function GetHashCode() As Integer

            Dim lCalculatedHash As Integer

            ' The hash comes from Value alone, since Equals compares nothing else.
            lCalculatedHash = Me.Value.GetHashCode()

            Return lCalculatedHash
        End Function

        ''' <summary>
        '''   Return the value (of unknown mask)
        ''' </summary>
        ''' <returns>unknown mast value</returns>
        Protected Overrides Function GetMask() As Short

            Return CType(Me.Value, Short)

        End Function

        ''' <summary>
        ''' Sets the value of unknown values
        ''' </summary>
        ''' <param name="mask">unknown mask values</param>
        Protected Overrides Sub SetMask(ByVal mask As Short)
            ' Undefined bits pass through the cast unchanged and are kept in Value.
            Me.Value = CType(mask, ExchangerEditorUknowns.UnknownFlags)
        End Sub

        ''' <summary>
        ''' Convert to string e as default value
        ''' </summary>
        ''' <returns>string representation of value</returns>
        Public Overrides Function ToString() As String
            ' Set names are joined with commas, so 80 gives "HotTout, Area".
            Return Me.Value.ToString
        End Function

#End Region

    End Class

End Namespace
