Option Explicit On
Option Infer Off
Option Strict On

Imports System.Windows.Forms

Namespace Form

    ''' <summary>
    ''' Interface to render the color of a control
    '''
    ''' </summary>
    ''' <remarks>not used
    ''' </remarks>
    Public Interface IRenderControl
        ''' <summary>
        ''' Implementers apply the given theme to their own rendering; the accepted values are the
        ''' ColorThemeType members below.
        ''' </summary>
        Sub ChangeRender(ByVal Theme As GalviNor.Util.Form.ColorThemeType)
    End Interface


    ''' <summary>
    ''' Define the themes available that affect the toolbar and menustrip
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    <CLSCompliant(True)>
    Public Enum ColorThemeType

        ''' <summary>
        ''' Members take the values 0 to 6 in declaration order, so inserting or reordering members
        ''' changes any stored numeric theme value.
        ''' </summary>
        Default_Theme
        Outlook_2003_Blue
        Outlook_2003_Silver
        Outlook_2007_Silver
        Outlook_2007_Blue
        Outlook_2007_Black

        'Added to make compatible with the project that had the Class Map stuff
        'It just add a 6th option to the Northwind sample project rendering options
        'Don't care up to now but it makes compatible
        System

    End Enum


End Namespace
