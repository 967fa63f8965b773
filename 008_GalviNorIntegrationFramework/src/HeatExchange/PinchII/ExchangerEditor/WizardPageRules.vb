' Three WPF multi-value converters decide whether parts of the exchanger-editor wizard are shown
' or hidden. Each reads its binding values by position and returns a Visibility.
' BindArrowVisibilityConverter hides a "tin" or "tout" arrow in two cases: when the previous and
' current calculators would leave the same stream group unknown at opposite ends, or when a "tout"
' stream leads into a splitting or merging point. CheckBoxVisibilityConverter decides, for one
' UnknownFlags property, whether its check box is offered, applying a cap of three flags and one
' excluding flag per temperature property. NoticeTextVisibilityConverter shows a notice only while
' fewer than three flags are on.
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports System.Windows
Imports System.Windows.Controls
Imports System.Globalization
Imports System.Windows.Data
Imports System.Xml.Serialization
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model.ExchangerEditorUknowns

Namespace HeatExchange.PinchII.ExchangerEditor
   Public Class BindArrowVisibilityConverter
      Implements IMultiValueConverter
      ''' <summary>
      ''' Expects values as current calculator, last calculator, stream and an optional
      ''' one-direction Boolean. The converter parameter selects "tin" or "tout" and is compared in
      ''' lower case.
      ''' </summary>
      Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IMultiValueConverter.Convert
         Dim v_expType As String = CStr(parameter)
         Dim v_curExp As UnitUnknownCalculator = Nothing
         Dim v_lastExp As UnitUnknownCalculator = Nothing
         Dim v_containerId As Guid = Guid.Empty 'The stream group id we are considering.
         Dim v_stream As Model.Stream = Nothing
         Dim v_oneDirection As Boolean = False

         ' With fewer than three bound values the arrow is hidden outright, before any cast is
         ' tried.
         If values.Count < 3 Then
            Return Visibility.Hidden
         End If

         v_curExp = TryCast(values(0), UnitUnknownCalculator)
         v_lastExp = TryCast(values(1), UnitUnknownCalculator)
         v_stream = TryCast(values(2), Model.Stream)
         If values.Count >= 4 AndAlso TypeOf (values(3)) Is Boolean Then
            v_oneDirection = CBool(values(3))
         End If

         ' A missing current calculator or stream gives Visible rather than Hidden, so arrows
         ' start out shown.
         If v_curExp Is Nothing OrElse v_stream Is Nothing Then
            Return Visibility.Visible 'Can be null because of multiconvert on start up
         End If

         'TOUT
         If v_expType.ToLower() = "tout" Then
            ' For "tout", the arrow is hidden when the stream has exactly one next stream whose To
            ' point is a splitting or merging point, whatever the calculators say. With zero or
            ' several next streams this check is skipped.
            Dim v_nextStreams As List(Of Model.Stream) = v_curExp.Network.FindNextStreams(v_stream)
            If v_nextStreams.Count = 1 Then
               If (v_curExp.Network.IsSplittingPoint(v_nextStreams(0).To) OrElse v_curExp.Network.IsMergingPoint(v_nextStreams(0).To)) Then
                  Return Visibility.Hidden
               End If
            End If
         End If
         'Conditions to return hidden
         If v_oneDirection AndAlso v_lastExp Is Nothing Then
            Return Visibility.Hidden
         End If
         'Conditions to return visible

         If v_lastExp Is Nothing Then
            Return Visibility.Visible
         End If


         ' Both calculators are queried only for the stream's own group. Example: with parameter
         ' "tin", if the last calculator reports Tout unknown for the group and the current one
         ' reports Tin unknown, the arrow is hidden. Any other combination, or a parameter other
         ' than "tin" or "tout", falls through to Visible.
         v_containerId = v_stream.StreamGroupId
         Select Case v_expType.ToLower()
            Case "tin"
               With v_lastExp
                  If .IsToutUnknown(v_containerId) AndAlso v_curExp.IsTinUnknown(v_containerId) Then
                     Return Visibility.Hidden
                  End If
               End With
            Case "tout"
               With v_lastExp
                  If .IsTinUnknown(v_containerId) AndAlso v_curExp.IsToutUnknown(v_containerId) Then
                     Return Visibility.Hidden
                  End If
               End With
         End Select
         Return Visibility.Visible
      End Function


      Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
         Return DependencyProperty.UnsetValue
      End Function
   End Class

   ''' <summary>
   ''' XmlType gives the class an XML type name that differs from its simple class name, so it
   ''' cannot clash with a same-named type in XmlSerializer.
   ''' </summary>
   <XmlType(TypeName:="CheckBoxVisibilityConverterExchangerEditor")>
   Public Class CheckBoxVisibilityConverter
      Implements IMultiValueConverter

      ''' <summary>
      ''' The flag whose check box this converter instance rules on. It is set per instance, and
      ''' every branch below compares against it.
      ''' </summary>
      Public Property CurrentProperty As UnknownFlags

      ''' <summary>
      ''' values(0) is never read. Positions 1 to 3 hold the unknowns, the tin-set Boolean and the
      ''' tout-set Boolean. Positions 4 to 8 optionally hold etalon, one-direction, last calculator,
      ''' hot stream and external unit; each is ignored when absent or of the wrong type.
      ''' </summary>
      Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IMultiValueConverter.Convert
         Dim v_isToutSet As Boolean = False
         Dim v_isTinSet As Boolean = False
         Dim v_unknowns As ExchangerEditorUknowns = Nothing
         Dim v_isEtalon As Boolean = False
         Dim v_oneDirection As Boolean = False
         Dim v_lastCalculator As UnitUnknownCalculator = Nothing
         Dim v_hotStream As Model.Stream = Nothing
         Dim v_externalUnit As IUnit = Nothing
         ' A Boolean target always gets Visible, whatever the values hold.
         If targetType.Equals(GetType(Boolean)) Then
            Return Visibility.Visible
         End If

         If values Is Nothing Then
            Return Visibility.Visible ' can be null on first loading of the interface
         End If

         ' Unlike the arrow converter, too few values leave the box visible.
         If values.Count < 4 Then
            Return Visibility.Visible
         End If

         v_unknowns = TryCast(values(1), ExchangerEditorUknowns)

         If TypeOf (values(2)) Is Boolean Then
            v_isTinSet = CBool(values(2))
         End If
         If TypeOf (values(3)) Is Boolean Then
            v_isToutSet = CBool(values(3))
         End If
         If values.Count >= 5 AndAlso TypeOf (values(4)) Is Boolean Then
            v_isEtalon = CBool(values(4))
         End If
         If values.Count >= 6 AndAlso TypeOf (values(5)) Is Boolean Then
            v_oneDirection = CBool(values(5))
         End If
         If values.Count >= 7 Then
            v_lastCalculator = TryCast(values(6), UnitUnknownCalculator)
         End If
         If values.Count >= 8 Then
            v_hotStream = TryCast(values(7), Model.Stream)
         End If
         If values.Count >= 9 Then
            v_externalUnit = TryCast(values(8), IUnit)
         End If
         'No unknowns defined
         If v_unknowns Is Nothing Then
            Return Visibility.Hidden
         End If

         'conditions to return hidden
         If v_oneDirection AndAlso (CurrentProperty = UnknownFlags.HotTin Or CurrentProperty = UnknownFlags.ColdTin) Then
            If Not v_hotStream Is Nothing Then
               If Not v_lastCalculator Is Nothing Then 'Can be nothing on first loading
                  Dim v_previousStreams As List(Of Model.Stream) = v_lastCalculator.Network.FindPreviousStreams(v_hotStream)
                  If v_previousStreams.Count = 1 Then
                     If (v_lastCalculator.Network.IsSplittingPoint(v_previousStreams(0).From)) Then
                        Return Visibility.Hidden
                     End If
                  End If
               End If
            End If
         End If

         ' Order matters: tout-set or etalon hides the box before the tin-set check can show it,
         ' so tin-set together with tout-set still gives Hidden.
         If v_isToutSet Then
            Return Visibility.Hidden
         End If

         If v_isEtalon Then
            Return Visibility.Hidden
         End If

         'Conditions to return visible
         If v_isTinSet Then
            Return Visibility.Visible
         End If

         ' In one-direction mode without an external unit, every box not already kept by tin-set
         ' is hidden before any flag check runs.
         If v_oneDirection Then
            If v_externalUnit Is Nothing Then
               Return Visibility.Hidden
            End If
         End If

         ' Three flags on is the cap: only a box already on stays offered, whatever property this is.
         If v_unknowns.CountFlagsOn() >= 3 AndAlso Not v_unknowns.IsOn(CurrentProperty) Then
            Return Visibility.Hidden
         End If

         ' Each of the four temperature properties is hidden when one specific other flag value is
         ' on, so the two cannot be picked together. Any other CurrentProperty reaches Visible.
         ' Example: with two flags on and CurrentProperty ColdTin, the box hides only if flag
         ' value 4 is on.
         Select Case CurrentProperty
            Case UnknownFlags.ColdTin
               If v_unknowns.IsOn(4) Then
                  Return Visibility.Hidden
               End If
               Exit Select
            Case UnknownFlags.ColdTout
               If v_unknowns.IsOn(2) Then
                  Return Visibility.Hidden
               End If
               Exit Select
            Case UnknownFlags.HotTin
               If v_unknowns.IsOn(16) Then
                  Return Visibility.Hidden
               End If
               Exit Select

            Case UnknownFlags.HotTout
               If v_unknowns.IsOn(8) Then
                  Return Visibility.Hidden
               End If
               Exit Select
         End Select
         Return Visibility.Visible
      End Function

      Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
         Return Nothing
      End Function
   End Class

   <XmlType(TypeName:="NoticeTextVisibilityConverterExchangerEditor")>
   Public Class NoticeTextVisibilityConverter
      Implements IMultiValueConverter

      ''' <summary>
      ''' Scans every value and keeps the last ExchangerEditorUknowns found, so the binding may
      ''' place it at any position.
      ''' </summary>
      Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IMultiValueConverter.Convert
         Dim v_unknowns As ExchangerEditorUknowns = Nothing
         For Each v_value As Object In values
            If TypeOf (v_value) Is ExchangerEditorUknowns Then
               v_unknowns = CType(v_value, ExchangerEditorUknowns)
            End If
         Next

         If v_unknowns Is Nothing Then
            Return Visibility.Hidden
         End If

         ' Three or more flags on hides the notice, the same threshold CheckBoxVisibilityConverter
         ' uses as its cap.
         If v_unknowns.CountFlagsOn() >= 3 Then
            Return Visibility.Hidden
         End If
         Return Visibility.Visible
      End Function

      Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
         Throw New NotSupportedException()
      End Function
   End Class
End Namespace
