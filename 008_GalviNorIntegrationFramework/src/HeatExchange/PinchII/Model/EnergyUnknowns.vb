Imports System.Xml.Serialization

Namespace HeatExchange.PinchII.Model


    ''' <summary> Unknowns. </summary>
    Public Class EnergyUnknowns
        Inherits Unknowns


        ''' <summary> Value. </summary>
        Private _Value As UnknownFlags = UnknownFlags.None

        ''' <summary>
        ''' Must equal the property name "Value" so change notifications name the right property.
        ''' </summary>
        Private Const PROPERTY_VALUE As String = "Value"

        ''' <summary> Constructor. </summary>
        Public Sub New()
        End Sub

        ''' <summary> Specialized constructor for use only by derived classes. </summary>
        Protected Sub New(copy As EnergyUnknowns)
            ' Only the flag mask is copied. It is an enum value, so the clone shares no state with
            ' the source.
            Value = copy.Value
        End Sub

        ''' <summary> Status values. </summary>
        <XmlType("EnergyUnknownFlags")>
        <Flags>
        Public Enum UnknownFlags As Short


            ''' <summary>
            ''' Flag values are single bits: Tout = 2 and Duty = 4, and the value 1 is unassigned.
            ''' The XmlType attribute keeps the serialized type name fixed.
            ''' </summary>
            None = 0

            ''' <summary> T                    T. </summary>
            Tout = 2 ^ 1

            ''' <summary> Duty                    Duty. </summary>
            Duty = 2 ^ 2


        End Enum

        ''' <summary>
        ''' The unknowns under the names the energy calculator tests: the flags of UnknownFlags.
        ''' </summary>
        Public Enum Unknown As Short
            ' The inlet of an energy unit is never one of its unknowns: its bit is never set.
            Tin = 2 ^ 0
            TOut = UnknownFlags.Tout

            Duty = UnknownFlags.Duty
        End Enum


#Region "properties"

        ''' <summary> Gets or sets the value. </summary>
        ''' <value> The value. </value>
        Public Property Value As UnknownFlags
            Get
                Return _Value
            End Get
            Set(value As UnknownFlags)
                ' Assigning the same mask raises no change notification.
                If value = _Value Then Return
                _Value = value
                NotifyPropertyChanged(PROPERTY_VALUE)
            End Set
        End Property

#End Region


        ''' <summary> Query if all of the specified flags are off. </summary>
        ''' <param name="flags"> A variable-length parameters list containing flags. </param>
        ''' <returns> true if off, false if not. </returns>
        Public Overrides Function AreOff(ParamArray flags As Short()) As Boolean
            ' A null list counts as all off. An empty list also returns True, because the loop
            ' never runs.
            If flags Is Nothing Then Return True

            For Each flag As UnknownFlags In flags
                If IsOn(flag) Then Return False
            Next
            Return True
        End Function

        ''' <summary> Query if all of the specified flags are on. </summary>
        ''' <param name="flags"> A variable-length parameters list containing flags. </param>
        ''' <returns> true if on, false if not. </returns>
        Public Overrides Function AreOn(ParamArray flags As Short()) As Boolean
            ' Same rule as AreOff: a null or empty list returns True.
            If flags Is Nothing Then Return True

            For Each flag As UnknownFlags In flags
                If IsOff(flag) Then Return False
            Next
            Return True
        End Function

        ''' <summary> Create a deep copy. </summary>
        ''' <returns> The new clone. </returns>
        Public Overrides Function Clone() As Object
            Return New EnergyUnknowns(Me)
        End Function

        ''' <summary> Count flags on. </summary>
        ''' <returns> The total number of flags on. </returns>
        Public Overrides Function CountFlagsOn() As Integer
            Dim count As Integer = 0
            For Each value As Short In [Enum].GetValues(GetType(UnknownFlags))
                ' None is skipped, so only Tout and Duty are counted and the result ranges from 0
                ' to 2.
                If value = 0 Then Continue For
                If IsOn(value) Then count += 1
            Next
            Return count
        End Function

        ''' <summary> Determines whether the specified object is equal to the current object. </summary>
        ''' <param name="obj"> The object to compare with the current object. </param>
        ''' <returns> true if the specified object is equal to the current object; otherwise, false. </returns>
        Public Overrides Function Equals(obj As Object) As Boolean
            Dim other As EnergyUnknowns = TryCast(obj, EnergyUnknowns)
            If other Is Nothing Then Return False

            ' Equality rests on the flag mask alone. GetHashCode uses the same value, so equal
            ' objects hash alike.
            If Value <> other.Value Then Return False

            Return True
        End Function

        ''' <summary>
        ''' Serves as the default hash function.
        ''' </summary>
        ''' <returns>
        ''' A hash code for the current object.
        ''' </returns>
        ''' <filterpriority>2</filterpriority>
        Public Overrides Function GetHashCode() As Integer
            Return Value.GetHashCode()
        End Function

        Protected Overrides Function GetMask() As Short
            Return CShort(Value)
        End Function

        Protected Overrides Sub SetMask(mask As Short)
            ' Goes through Value, so a changed mask raises the change notification.
            Value = CType(mask, UnknownFlags)
        End Sub

        ''' <summary> Returns a <see cref="System.String" /> that represents this instance. </summary>
        ''' <returns> A <see cref="System.String" /> that represents this instance. </returns>
        Public Overrides Function ToString() As String
            Return Value.ToString()
        End Function


    End Class


End Namespace
