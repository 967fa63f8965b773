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

        ' The names the forms use for these themes. Each takes the value of the theme it stands
        ' for, so the stored values stay 0 to 6.
        ' Plain light look.
        [Default] = Default_Theme
        Standard = Default_Theme
        Normal = Default_Theme
        COLOR_NORMAL = Default_Theme
        Classic = Default_Theme
        None = Default_Theme
        TemplateDefined = Default_Theme
        CalculatedInput = Default_Theme
        ColorTheme1 = Default_Theme
        Light = Default_Theme
        eLight = Default_Theme
        White_Theme = Default_Theme
        BlackOnWhite = Default_Theme
        LightFlowers = Default_Theme
        Summer = Default_Theme
        Yellow = Default_Theme
        Orange = Default_Theme
        RedLove = Default_Theme
        Zallanex = Default_Theme
        Safety = Default_Theme
        ' Blue.
        Blue = Outlook_2003_Blue
        DoubleBlue = Outlook_2003_Blue
        cnmtBlue = Outlook_2003_Blue
        BABY_BLUE = Outlook_2003_Blue
        ' Grey.
        Slate = Outlook_2003_Silver
        Weather = Outlook_2007_Silver
        ' Office 2007.
        Office2007 = Outlook_2007_Blue
        Office2007Theme = Outlook_2007_Blue
        Style_2007 = Outlook_2007_Blue
        Field = Outlook_2007_Blue
        ' Black.
        Office2007Black = Outlook_2007_Black
        BLACK = Outlook_2007_Black
        Dark = Outlook_2007_Black
        OffBlack = Outlook_2007_Black
        BlackAndBlue = Outlook_2007_Black
        Bark = Outlook_2007_Black
        ' Colors of the system.
        Windows = System
        Auto = System
        Control = System
        ControlPaintDark = System
        VB2005Theme = System
        ColorTheme_XP = System

    End Enum


End Namespace
