Namespace HeatExchange.PinchII.Model

    ''' <remarks>
    ''' Defines the parameters which can be assumed known for a stream.
    ''' </remarks>
    Public Class StreamUnknown : Inherits Unknowns

        '**************************************************************************************************
        '*   Public Methods, Properties, Events (implementation of abstract and interface methods) and Overrides
        '**************************************************************************************************

#Region " PROPERTIES "

        ''' <summary>Value defining which values are Off or On to compute streams</summary>
        ''' <remarks>
        ''' Available unknown flags:
        ''' <list type="bullet">
        ''' <item><description>TIN</description></item>
        ''' <item><description>TOUT</description></item>
        ''' <item><description>DUTY</description></item>
        ''' <item><description>MCP</description></item>
        ''' </list>
        ''' </remarks>
        Public Property Value() As StreamUnknown.UnknownFlags
            Get
                Return _Value
            End Get
            Set(ByVal value As StreamUnknown.UnknownFlags)
                ' Every assignment raises PropertyChanged, even when the new value equals the old
                ' one, so SetOn of a bit that is already on still notifies.
                _Value = value
                Me.NotifyPropertyChanged(PROPERTY_VALUE)
            End Set
        End Property
        ''' <summary>
        ''' Starts with no unknowns, and Clear returns it to this state.
        ''' </summary>
        Private _Value As UnknownFlags = UnknownFlags.None
        Private Const PROPERTY_VALUE As String = "Value"

        ''' <summary>Lists BITs available to compute streams</summary>
        ''' <remarks>
        '''  Stream unknown flags
        ''' <list type="bullet">
        ''' <item><description>Tin</description></item>
        ''' <item><description>Tout</description></item>
        ''' <item><description>Duty</description></item>
        ''' <item><description>MCp</description></item>
        ''' </list>
        ''' </remarks>
        <Flags()>
        <System.Xml.Serialization.XmlType("StreamUnknownFlags")>
        Enum UnknownFlags As Short
            ''' <summary>
            ''' Bits start at 1 &lt;&lt; 1, so the value 1 is never a named flag: Tin = 2, Tout = 4,
            ''' Duty = 8, MCp = 16, and Tin Or Duty is stored as 10.
            ''' </summary>
            None = 0
            Tin = 1 << 1
            Tout = 1 << 2
            Duty = 1 << 3
            MCp = 1 << 4
        End Enum

        ''' <summary>
        ''' The unknowns a stream's calculator can solve alone (an environment's duty).
        ''' </summary>
        Enum AllUnknowns As Short
            Duty = UnknownFlags.Duty
        End Enum

        ''' <summary>
        ''' The sets of unknowns the stream calculator tells apart, as masks of UnknownFlags: duty and
        ''' MCp both unknown, or duty and outlet both unknown, leave the stream as it is; MCp alone
        ''' is solved from the duty and the temperatures; duty alone from MCp and the temperatures.
        ''' </summary>
        Enum UnknownFlag As Short
            DutyAndCp = UnknownFlags.Duty Or UnknownFlags.MCp
            DutyAndT = UnknownFlags.Duty Or UnknownFlags.Tout
            DeltaTAndDutyAndNotCp = UnknownFlags.MCp
            Duty = UnknownFlags.Duty
        End Enum

#End Region

#Region " CONSTRUCTOR "

        ''' <summary>Creates a new instance of Stream Unknown</summary>
        ''' <remarks>Initializes <see cref="Value">value to none</see></remarks>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>Creates a new instance of Stream Unknown by copying values from an existing instance.</summary>
        ''' <param name="copy">The Stream Unknown instance to be copied.</param>
        Protected Sub New(ByVal copy As StreamUnknown)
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
            ' An explicit Nothing returns here, and an empty argument list also gives True because
            ' the loop below never runs.
            If flags Is Nothing Then
                Return True
            End If

            ' Each flag must be fully on to count as on, so with mask 2, Tin Or Tout (6) counts as
            ' off here. None (0) is always on, so passing it makes AreOff return False.
            For Each flag As StreamUnknown.UnknownFlags In flags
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

            ' A flag counts as off when any of its bits is clear. None (0) is never off, so it
            ' does not fail this test.
            For Each flag As StreamUnknown.UnknownFlags In flags
                If Me.IsOff(flag) Then
                    Return False
                End If
            Next

            Return True
        End Function

        ''' <summary>
        '''   Create a clone of this stream unknown
        ''' </summary>
        ''' <returns> An exact copy of <c>this</c></returns>
        ''' <seealso cref="System.ICloneable" />
        Public Overrides Function Clone() As Object
            Return New StreamUnknown(Me)
        End Function

        ''' <summary>
        ''' get the total number of settings which are on
        ''' </summary>
        ''' <returns>number of flags set on</returns>
        Public Overrides Function CountFlagsOn() As Integer

            Dim iResult As Integer = 0

            For Each iU As Short In [Enum].GetValues(GetType(StreamUnknown.UnknownFlags))
                ' None must be skipped because IsOn(0) is always true and would add one to every
                ' count. Only named single bits are counted, so bits set through SetMask that have
                ' no enum name are ignored.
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
        ''' Determines whether this instance and another object are equivalent
        ''' </summary>
        ''' <param name="obj">the object to compare with current instance</param>
        ''' <returns>true if equal else false</returns>
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            ' TryCast rejects Nothing and every other Unknowns subclass, so an exchanger record
            ' with the same mask is never equal to this one.
            Dim lRes As StreamUnknown = TryCast(obj, StreamUnknown)

            If lRes Is Nothing Then Return False
            If Not (Me.Value = lRes.Value) Then Return False

            Return True
        End Function

        ''' <summary>
        ''' Gets a hashcode for this instance
        ''' </summary>
        ''' <returns>Hash code value for current instance of object</returns>
        Public Overrides Function GetHashCode() As Integer
            Dim lCalculatedHash As Integer

            ' The hash uses only Value, which matches what Equals compares.
            lCalculatedHash = Me.Value.GetHashCode()

            Return lCalculatedHash
        End Function

        ''' <summary>
        ''' return the value (of unknowns mask)
        ''' </summary>
        ''' <returns>short value of unknown mask</returns>
        Protected Overrides Function GetMask() As Short
            Return CType(Me.Value, Short)
        End Function

        ''' <summary>
        ''' assign new unknowns mask value
        ''' </summary>
        ''' <param name="mask">unknowns mask value</param>
        Protected Overrides Sub SetMask(ByVal mask As Short)
            ' Goes through Value, so every base bit operation raises PropertyChanged. The cast
            ' keeps all mask bits, including ones with no enum name.
            Me.Value = CType(mask, StreamUnknown.UnknownFlags)
        End Sub

        ''' <summary>
        ''' As default for enumeration, convert it to a string
        ''' </summary>
        ''' <returns>string value of enumeration</returns>
        Public Overrides Function ToString() As String

            ' Flags formatting lists the set names, so 10 gives "Tin, Duty".
            Return Me.Value.ToString

        End Function

#End Region

    End Class

End Namespace
