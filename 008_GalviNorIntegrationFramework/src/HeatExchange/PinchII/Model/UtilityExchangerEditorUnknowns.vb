Imports System.Xml.Serialization

Namespace HeatExchange.PinchII.Model
''' <summary>
''' Records which utility exchanger values an editor calculates, as a bit mask held in Value.
''' </summary>
Public Class UtilityExchangerEditorUnknowns
	Inherits Unknowns


#Region " UnknownFlags "

	''' <summary>
	''' Each member is a single bit, so members can be combined. For example, Tin Or Duty gives 10.
	''' No member uses the value 1.
	''' </summary>
	<Flags, XmlType("UtilityExchangerEditorUnknownFlags")> _
	Public Enum UnknownFlags As Short
        None = 0 ' 0

        'Utility Exchanger unknowns
        Tin = 2 ' 1
        Tout = 4 ' 2
        Duty = 8 '3
    End Enum

#End Region


#Region " Fields "

    Private _Value As UnknownFlags = UnknownFlags.None
    Private Const PROPERTY_VALUE As String = "Value"

#End Region


#Region " Properties "

    ''' <summary>
    ''' Gets or sets a Value that indicates which variable are calculated.
    ''' </summary>
    Public Property Value() As UnknownFlags
        Get
            Return _Value
        End Get


        Set(ByVal value As UnknownFlags)
            ' Setting the current value again raises no change notification.
            If value = _Value Then Exit Property
            _Value = value
            NotifyPropertyChanged(PROPERTY_VALUE)
        End Set
    End Property


#End Region


#Region " Construtors "

    Public Sub New()
    End Sub

    Protected Sub New(ByVal copy As UtilityExchangerEditorUnknowns)
        ' This goes through the Value setter, so copying a mask with any flag set raises a change
        ' notification on the new instance.
        Value = copy.Value
    End Sub

#End Region


#Region " Methods "
    ''' <summary>
    ''' Returns true if all flags are <c>NOT ON</c>, false otherwise.
    ''' </summary>
    ''' <param name="flags">Flags to test. Must be values from their respective enumeration (UnknownFlag, etc.), cast to short.</param>

    Public Overrides Function AreOff(ByVal ParamArray flags() As Short) As Boolean
        ' A null array, like an empty one, counts as all off.
        If flags Is Nothing Then Return True

        For Each flag As UnknownFlags In flags
            If IsOn(flag) Then Return False
        Next

        Return True
    End Function

    ''' <summary>
    ''' Returns true if all flags are <c>ON</c>, false otherwise.
    ''' </summary>
    ''' <param name="flags">Flags to test. Must be values from their respective enumeration (UnknownFlag, etc.), cast to short.</param>
    Public Overrides Function AreOn(ByVal ParamArray flags() As Short) As Boolean
        ' A null or empty array counts as all on.
        If flags Is Nothing Then Return True

        For Each flag As UnknownFlags In flags
            If IsOff(flag) Then Return False
        Next

        Return True
    End Function

    Public Overrides Function Clone() As Object
        Return New UtilityExchangerEditorUnknowns(Me)
    End Function

    Public Overrides Function CountFlagsOn() As Integer
        Dim count As Integer = 0
        ' Only named members are counted, so bits that no member defines are ignored. With Tin,
        ' Tout and Duty all set, the result is 3.
        For Each e As Short In [Enum].GetValues(GetType(UnknownFlags))
            ' None is skipped so that only Tin, Tout and Duty can be counted.
            If e = 0 Then Continue For
            If Not IsOn(e) Then Continue For
            count += 1
        Next

        Return count
    End Function

    ''' <summary>
    ''' Two instances are equal exactly when their masks match. GetHashCode uses the same value.
    ''' </summary>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        Dim u As UtilityExchangerEditorUnknowns = TryCast(obj, UtilityExchangerEditorUnknowns)
        If u Is Nothing Then Return False
        If Value <> u.Value Then Return False


        Return True
    End Function

    Public Overrides Function GetHashCode() As Integer
        Return Value.GetHashCode()

    End Function

    Protected Overrides Function GetMask() As Short
        Return Value
    End Function

    ''' <summary>
    ''' This goes through the Value setter, so a changed mask raises a notification.
    ''' </summary>
    Protected Overrides Sub SetMask(ByVal mask As Short)
        Value = mask
    End Sub

    Public Overrides Function ToString() As String
        Return Value.ToString()
    End Function

#End Region

End Class
End Namespace
