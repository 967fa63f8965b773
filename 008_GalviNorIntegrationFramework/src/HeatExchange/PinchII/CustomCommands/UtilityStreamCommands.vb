' Defines two shared routed UI commands, OK and Cancel, for utility stream dialogs to bind to;
' their display text comes from the localized resource lookup.
Imports System.Windows.Input
Imports GalviNor.Integration.LanguageResources

Namespace HeatExchange.PinchII.CustomCommands
Public Class UtilityStreamCommands
    Private Shared _OkCommand As RoutedUICommand
    Private Shared _CancelCommand As RoutedUICommand

    ''' <summary>
    ''' Runs once before the class is first used; both commands get empty gesture collections, so
    ''' neither has a keyboard shortcut.
    ''' </summary>
    Shared Sub New()
        Dim OKInputs As InputGestureCollection = New InputGestureCollection()
        _OkCommand = New RoutedUICommand(ResourcesUtil.GetString("Ok"), "OkCommand", GetType(UtilityStreamCommands), OKInputs)
        Dim CancelInputs As InputGestureCollection = New InputGestureCollection()
        _CancelCommand = New RoutedUICommand(ResourcesUtil.GetString("Cancel"), "CancelCommand", GetType(UtilityStreamCommands), CancelInputs)
    End Sub

    Public Shared ReadOnly Property OkCommand() As RoutedUICommand
        Get
            Return _OkCommand
        End Get
    End Property

    Public Shared ReadOnly Property CancelCommand() As RoutedUICommand
        Get
            Return _CancelCommand
        End Get
    End Property
End Class
End Namespace
