' Builds a DataGrid text column whose cells show the bound text next to a button, in both display
' and edit mode. GenerateElement and GenerateEditingElement each take the base column's TextBlock
' or TextBox and build a new button from the shared ButtonContent. They place the text and the
' button in a two-column Grid, with the button in the second column. One UIElement cannot sit in
' several cells, so the content is copied for each cell through XAML serialization. An Image
' becomes a whole button template, and any other content is cloned. Clicks from every generated
' button pass through HandleClickMouse into the single ButtonClick event, with the row's data item
' in the button's Tag.
Imports System.Text
Imports System.IO
Imports System.Xml
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Media.Animation
Imports System.Windows.Markup
Imports System.Windows.Markup.XamlReader
Imports System.Windows.Input
Namespace BaseFramework.CustomControl
Public Class DataGridTextButtonCell
    Inherits DataGridTextColumn

    Public Property ButtonContent() As UIElement
        Get
            Return CType(GetValue(ButtonContentProperty), UIElement)
        End Get
        Set(ByVal value As UIElement)
            SetValue(ButtonContentProperty, value)
        End Set
    End Property
    ''' <summary>
    ''' Registered with no default metadata, so ButtonContent is Nothing until it is set;
    ''' cloneElement then returns Nothing and the button has no content.
    ''' </summary>
    Public Shared ReadOnly ButtonContentProperty As DependencyProperty = DependencyProperty.Register("ButtonContent", GetType(UIElement), GetType(DataGridTextButtonCell))

    Public Event ButtonClick(ByVal sender As Object, ByVal e As RoutedEventArgs)

    ''' <summary>
    ''' Wraps a serialized element in a Button ControlTemplate string that declares the WPF
    ''' presentation and XAML namespaces, then parses it back, so the element becomes the button's
    ''' whole visual rather than its content. The parse throws if the element string is not valid
    ''' XAML.
    ''' </summary>
    Private Function CreateControlTemplate(ByVal element As String) As ControlTemplate
        Dim sb As StringBuilder = Nothing
        sb = New StringBuilder()
        sb.Append("<ControlTemplate  TargetType=""Button"" xmlns=""http://schemas.microsoft.com/winfx/2006/xaml/presentation"" xmlns:x=""http://schemas.microsoft.com/winfx/2006/xaml"">")
        sb.Append(element)
        sb.Append("</ControlTemplate>")

        ' Create memory stream to load the XAML data
        Dim array() As Byte = Encoding.UTF8.GetBytes(sb.ToString())
        Dim stream As New MemoryStream(array)
        Return CType(Markup.XamlReader.Load(stream), ControlTemplate)
    End Function

    Protected Overrides Function GenerateEditingElement(ByVal cell As DataGridCell, ByVal dataItem As Object) As FrameworkElement
        Dim textElement As TextBox = CType(MyBase.GenerateEditingElement(cell, dataItem), TextBox)
        Dim btnElement As New Button()
        Dim btn As Button = New Button()
        If TypeOf ButtonContent Is Image Then
            ' An Image becomes the template itself, so the button draws only the image, without
            ' the default button chrome.
            btn.Template = CreateControlTemplate(XamlWriter.Save(ButtonContent))
        Else
            btn.Content = cloneElement(ButtonContent)
        End If

        ' Tag holds the row's data item, so ButtonClick handlers can tell which row's button was
        ' pressed by reading the sender's Tag.
        btn.Tag = dataItem

        Try
            RemoveHandler btn.Click, AddressOf HandleClickMouse
            AddHandler btn.Click, AddressOf HandleClickMouse
        Catch ex As Exception
        End Try

        Grid.SetColumn(btn, 1)

        ' Two star-sized columns split the cell width evenly, with the text on the left and the
        ' button right-aligned in the right half.
        Dim con As Object = New Grid()
        Call con.ColumnDefinitions.Add(New ColumnDefinition())
        Call con.ColumnDefinitions.Add(New ColumnDefinition())

        textElement.HorizontalAlignment = HorizontalAlignment.Stretch

        btn.HorizontalAlignment = HorizontalAlignment.Right

        btn.Margin = New Thickness(3, 0, 0, 0)

        Call con.Children.Add(textElement)
        Call con.Children.Add(btn)

        Return con
    End Function

    Protected Overrides Function GenerateElement(ByVal cell As DataGridCell, ByVal dataItem As Object) As FrameworkElement
        Dim textElement As TextBlock = CType(MyBase.GenerateElement(cell, dataItem), TextBlock)
        Dim btnElement As Object = New Grid()
        Dim btn As Button = New Button()
        If TypeOf ButtonContent Is Image Then
            btn.Template = CreateControlTemplate(XamlWriter.Save(ButtonContent))
        Else
            btn.Content = cloneElement(ButtonContent)
        End If

        btn.Tag = dataItem


        Try
            RemoveHandler btn.Click, AddressOf HandleClickMouse
            AddHandler btn.Click, AddressOf HandleClickMouse
        Catch ex As Exception
        End Try

        Grid.SetColumn(btn, 1)

        Call btnElement.ColumnDefinitions.Add(New ColumnDefinition())
        Call btnElement.ColumnDefinitions.Add(New ColumnDefinition())

        textElement.HorizontalAlignment = HorizontalAlignment.Stretch

        btn.HorizontalAlignment = HorizontalAlignment.Right

        btn.Margin = New Thickness(3, 0, 0, 0)

        Call btnElement.Children.Add(textElement)
        Call btnElement.Children.Add(btn)

        Return btnElement
    End Function

    ''' <summary>
    ''' Whitens the grid background, then takes the grid's first visual child as the TextBox. This
    ''' works because GenerateEditingElement adds the TextBox before the button.
    ''' </summary>
    Protected Overrides Function PrepareCellForEdit(ByVal editingElement As FrameworkElement, ByVal editingEventArgs As RoutedEventArgs) As Object
        CType(editingElement, Grid).Background = Brushes.White
        MyBase.PrepareCellForEdit(editingElement, editingEventArgs)

        Dim b As TextBox = Nothing
        Dim txtComArgs As TextCompositionEventArgs = Nothing

        Try
            'Get the edit TextBox
            b = CType(VisualTreeHelper.GetChild(editingElement, 0), TextBox)
        Catch ex As Exception
        End Try
        If b IsNot Nothing Then
            'Set the CaretIndex to the end of the string.
            txtComArgs = TryCast(editingEventArgs, TextCompositionEventArgs)
            ' When editing starts from typing, the typed text replaces the cell value and the
            ' caret moves to its end; typing "7" leaves "7" with the caret at index 1. Any other
            ' start, such as a click or F2, selects the whole text.
            If txtComArgs IsNot Nothing Then
                If txtComArgs.Text <> "" Then
                    b.Text = txtComArgs.Text
                End If
                b.Focus()
                b.[Select](b.Text.Length, 0)
            Else
                b.Focus()
                b.SelectAll()
            End If
        End If

        ' Returns Nothing as the unedited value instead of the base method's result.
        Return Nothing
    End Function

    ''' <summary>
    ''' Copies an element by writing it to a XAML string and reading it back, so each cell gets its
    ''' own instance.
    ''' </summary>
    Private Function cloneElement(ByVal orig As UIElement) As UIElement
        If orig Is Nothing Then
            Return Nothing
        End If
        Dim s As String = XamlWriter.Save(orig)
        Dim textReader As New StringReader(s)
        Dim reader As Object = XmlReader.Create(textReader, New XmlReaderSettings())
        Return TryCast(Markup.XamlReader.Load(reader), UIElement)
    End Function

    ''' <summary>
    ''' Relays only clicks whose sender is a Button and passes that button on as the sender, so its
    ''' Tag reaches the handler.
    ''' </summary>
    Private Sub HandleClickMouse(ByVal sender As Object, ByVal e As RoutedEventArgs)
        Dim clickedButton As Button = TryCast(sender, Button)

        If clickedButton Is Nothing Then
            Return
        End If
        RaiseEvent ButtonClick(sender, e)
    End Sub
End Class
End Namespace
