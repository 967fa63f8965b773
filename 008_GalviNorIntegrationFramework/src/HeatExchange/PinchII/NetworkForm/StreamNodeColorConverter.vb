' Two WPF multi-value converters pick how a stream connector node is drawn in the network diagram:
' one chooses its figure and the other its fill brush. Each scans the bound values by runtime
' type, so an AddingTool, an ADesignNetwork and a StreamConnector may arrive in any order, and
' other values are ignored. Both treat a connector with more than one outgoing stream as a split
' point and draw it differently.
Imports System.Collections.Generic
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Data
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.GoXam
Imports System.Windows.Media
Imports Northwoods.GoXam

Namespace HeatExchange.PinchII.NetworkForm
  
  Public Class StreamNodeShapeConverter
    Implements System.Windows.Data.IMultiValueConverter

    ''' <summary>
    ''' Checks run in order: no adding tool gives Ellipse, an active Split tool that can add gives
    ''' Ellipse, a missing connector or network gives Circle, and more than one stream leaving the
    ''' connector gives Cluster. For example, a non-Split tool with two outgoing streams yields
    ''' Cluster.
    ''' </summary>
    Public Function Convert(values() As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert
      
      Dim addingTool As AddingTool = Nothing
      Dim network As ADesignNetwork = Nothing
      Dim connector As StreamConnector = Nothing
      ' If two values share a type, the later one wins.
      For Each value As Object In values
        If (TypeOf value Is AddingTool) Then
          addingTool = CType(value, AddingTool)
        ElseIf (TypeOf value Is ADesignNetwork) Then
          network = CType(value, ADesignNetwork)
        ElseIf (TypeOf value Is StreamConnector) Then
          connector = CType(value, StreamConnector)
        End If
      Next
    
      If (addingTool Is Nothing) Then
        Return NodeFigure.Ellipse
      ElseIf (addingTool.ItemType = AdditionType.Split And addingTool.CanAddItem) Then
        Return NodeFigure.Ellipse
      ElseIf (connector Is Nothing OrElse network Is Nothing) Then
        Return NodeFigure.Circle
      ElseIf (network.FindStreamsByFromConnector(connector.GUID).Count > 1) Then
        Return NodeFigure.Cluster
      End If
      Return NodeFigure.Ellipse
    End Function

    Public Function ConvertBack(value As Object, targetTypes() As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack
      Return DependencyProperty.UnsetValue
    End Function
  End Class

  ''' <summary>
  '''  Converts the color of connector node
  ''' </summary>
  Public Class StreamNodeColorConverter
    Implements System.Windows.Data.IMultiValueConverter
    ''' <summary>
    ''' Black is the fallback whenever the connector, network or a hot or cold group is missing;
    ''' past that, the stream counts decide between gradient and transparent before the group type
    ''' picks a color.
    ''' </summary>
    Public Function Convert(values() As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert

      Dim addingTool As AddingTool = Nothing
      Dim connector As StreamConnector = Nothing
      Dim Network As ADesignNetwork = Nothing
      Dim streamGroup As Model.StreamGroup = Nothing
      For Each value As Object In values
        If (TypeOf value Is StreamConnector) Then
          connector = CType(value, StreamConnector)
        ElseIf (TypeOf value Is ADesignNetwork) Then
          Network = CType(value, ADesignNetwork)
        ElseIf (TypeOf value Is AddingTool) Then
          addingTool = CType(value, AddingTool)
        End If
      Next

      If (connector Is Nothing Or Network Is Nothing) Then
        Return Brushes.Black
      End If

      streamGroup = Nothing
      ' When the connector's group id is not a key in the network items, streamGroup stays Nothing
      ' and the node is drawn black.
      Network.NetworkItems.TryGetValue(connector.StreamGroupId, streamGroup)
      
      If streamGroup Is Nothing Then
        Return Brushes.Black
      ElseIf streamGroup.IsHotColdOrUndefined <> HotColdOrUndefined.Cold And streamGroup.IsHotColdOrUndefined <> HotColdOrUndefined.Hot Then
        Return Brushes.Black
      End If
     
      Dim sameFromStreams As New List(Of Model.Stream)
      Dim sameToStreams As New List(Of Model.Stream)
      ' A single pass over the network fills both lists, so their counts can be compared below.
      FindStreamsByFromAndToConnector(connector.GUID, sameFromStreams, sameToStreams, Network)

    
      ' A split connector, with more than one outgoing stream, gets a white-to-gray radial
      ' gradient whose origin is shifted off center for a shaded look.
      If (sameFromStreams.Count > 1) Then
        Dim gradientBrush As New RadialGradientBrush

        gradientBrush.Center = New Point(0.5, 0.5)
        gradientBrush.GradientOrigin = New Point(0.7, 0.9)
        gradientBrush.GradientStops.Add(New GradientStop(Colors.White, 0))
        gradientBrush.GradientStops.Add(New GradientStop(Colors.Gray, 1.0))

        Return gradientBrush

      ElseIf sameFromStreams.Count = 0 OrElse (sameToStreams.Count = 0 AndAlso (addingTool Is Nothing OrElse Not addingTool.ItemType = AdditionType.Split)) Then
        Return Brushes.Transparent

      ElseIf TypeOf streamGroup Is EffluentStreamGroup Then
        Return Brushes.Green

      ElseIf streamGroup.IsHotColdOrUndefined = HotColdOrUndefined.Cold Then
        Return Brushes.Blue

      ElseIf streamGroup.IsHotColdOrUndefined = HotColdOrUndefined.Hot Then
        Return Brushes.Red

      End If

      Return Brushes.Black

    End Function

    Public Function ConvertBack(value As Object, targetTypes() As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack
      Return DependencyProperty.UnsetValue
    End Function

    ''' <summary>
    ''' Appends to the caller's lists and skips items that are not streams. A stream whose From and
    ''' To both equal the id is added to both lists.
    ''' </summary>
    Private Sub FindStreamsByFromAndToConnector(connectorId As System.Guid, ByRef sameFromStreams As List(Of Model.Stream), ByRef sameToStreams As List(Of Model.Stream), network As ADesignNetwork)

      Dim s As Model.Stream = Nothing
      For Each networkItem In network.NetworkItems.Values
        s = TryCast(networkItem, Model.Stream)
        If s Is Nothing Then
          Continue For
        End If
        If s.From = connectorId Then sameFromStreams.Add(s)
        If s.To = connectorId Then sameToStreams.Add(s)
      Next

    End Sub
  End Class
 
End Namespace
