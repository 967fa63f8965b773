Imports System.ComponentModel

Namespace HeatExchange.PinchII.Model

    ''' <summary>Represents a list of unknowns for a given object.</summary>
    ''' <remarks>
    ''' Flags on this list indicate parameters which can must be computed for a given PROCESS object.
    ''' </remarks>
    <System.Xml.Serialization.XmlInclude(GetType(StreamUnknown))>
    <System.Xml.Serialization.XmlInclude(GetType(ExchangerEditorUknowns))>
    <System.Xml.Serialization.XmlInclude(GetType(UtilityExchangerEditorUnknowns))>
    <System.Xml.Serialization.XmlInclude(GetType(EnergyUnknowns))>
    Public MustInherit Class Unknowns : Implements INotifyPropertyChanged
        Implements ICloneable

        '**************************************************************************************************
        '*    Public Methods, Properties, Events (implementation of abstract and interface methods) and Overrides
        '**************************************************************************************************

#Region " Events "

        ''' <summary>Notifies clients that a property value has changed.</summary>
        ''' <remarks>This property is implemented to support data binding.</remarks>
        Public Event PropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged

#End Region

#Region " Methods "

        ''' <summary>
        '''   Check whether the bits for this instance are all off.
        ''' </summary>
        ''' <param name="flags">   The flags to check.
        ''' </param>
        ''' <returns><c>true</c> if all the bits are off, <c>false</c> otherwise.</returns>
        Public MustOverride Function AreOff(ByVal ParamArray flags() As Short) As Boolean

        ''' <summary>
        '''   Check whether the bits for this instance are all on.
        ''' </summary>
        ''' <param name="flags">   The flags to check.
        ''' </param>
        ''' <returns><c>true</c> if all the bits are on, <c>false</c> otherwise.</returns>
        Public MustOverride Function AreOn(ByVal ParamArray flags() As Short) As Boolean

        ''' <summary>
        '''   Clear the values of all unknowns
        ''' </summary>
        ''' <remarks>
        ''' Clear all unknowns using these possible operations:
        ''' <list type="bullet">
        ''' <item><description>All values are equal to zero.</description></item>
        ''' <item><description>All bits are off.</description></item>
        ''' </list>
        ''' </remarks>
        Public Sub Clear()
            ' Zero maps to None in every subclass. Whether PropertyChanged fires depends on the
            ' subclass setter.
            Me.SetMask(0)
        End Sub

        ''' <summary>
        '''   Create a clone of this instance.
        ''' </summary>
        ''' <returns>
        '''   An exact copy of <c>this</c>
        ''' </returns>
        Public MustOverride Function Clone() As Object Implements System.ICloneable.Clone

        ''' <summary>Returns the total number of unknowns which are on.</summary>
        ''' <returns>A number indicating total unknowns which are on.</returns>
        Public MustOverride Function CountFlagsOn() As Integer

        ''' <summary>
        '''   Check whether a bit is off for this instance variables.
        ''' </summary>
        ''' <param name="flag">  The bit flag to check.
        ''' </param>
        ''' <returns><c>true</c> if the bit is off, <c>false</c> otherwise.</returns>
        Public Function IsOff(ByVal flag As Short) As Boolean

            Dim lMask As Short = Me.GetMask()

            ' True when any bit of flag is clear, which is not the same as every bit being clear.
            ' With mask 6 and flag 10, 6 And 10 = 2, so IsOff is true although bit 2 is set. Flag
            ' 0 is never off.
            Return (Not ((lMask And flag) = flag))

        End Function

        ''' <summary>
        '''   Check whether a bit is on for this instance.
        ''' </summary>
        ''' <param name="flag">  The bit flag to check.
        ''' </param>
        ''' <returns><c>true</c> if the bit is on, <c>false</c> otherwise.</returns>
        Public Function IsOn(ByVal flag As Short) As Boolean

            Dim lMask As Short = Me.GetMask()

            ' All bits of flag must be set. With mask 10, flag 2 is on, flag 6 is off, and flag 0
            ' is always on.
            If (lMask And flag) = flag Then
                Return True
            Else
                Return False
            End If

        End Function

        ''' <summary>Raises the PropertyChanged event</summary>
        ''' <param name="info">String containing the property name.</param>
        ''' <remarks>This property is implemented to support two-way data binding.</remarks>
        Protected Sub NotifyPropertyChanged(ByVal info As String)
            ' Handlers run synchronously on the caller's thread before this returns.
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
        End Sub

        ''' <summary>
        '''   Sets the variable as off for the current instance.
        ''' </summary>
        ''' <param name="flag">  the flag to set as Off.
        ''' </param>
        Public Sub SetOff(ByVal flag As Short)

            Dim lMask As Short = Me.GetMask()

            ' Only the bits of flag are cleared. With mask 14 and flag 4, 14 And Not 4 = 10.
            Me.SetMask(CShort(lMask And (Not flag)))

        End Sub

        ''' <summary>
        '''   Set a bit ON for this instance variables.
        ''' </summary>
        ''' <param name="flag">  The bit.
        ''' </param>
        Public Sub SetOn(ByVal flag As Short)

            Dim lMask As Short = Me.GetMask()

            ' Setting a bit that is already on leaves the mask unchanged.
            Me.SetMask(CShort(lMask Or flag))

        End Sub

        ''' <summary>
        '''   Toggle a bit for this instance variables.
        ''' </summary>
        ''' <param name="flag"> The name of the Unknown to toggle.
        ''' </param>
        Public Sub SetToggle(ByVal flag As Short)

            Dim lMask As Short = Me.GetMask()

            ' Each bit of flag flips on its own, so mask 2 with flag 6 gives 4.
            Me.SetMask(CShort(lMask Xor flag))

        End Sub

        ''' <summary>
        ''' protected function to get us the requested unknown
        ''' </summary>
        ''' <returns>mask indicating which unknowns are on</returns>
        Protected MustOverride Function GetMask() As Short

        ''' <summary>
        ''' protected function to set the unknown flags
        ''' </summary>
        ''' <param name="mask">mask indicating which unknowns are on</param>
        Protected MustOverride Sub SetMask(ByVal mask As Short)


#End Region

    End Class

End Namespace
