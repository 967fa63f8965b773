' Exposes one string-returning method to COM through a dual interface.
Option Explicit On
Option Strict On

Imports System.Runtime.InteropServices

<ComVisibleAttribute(True)>
<InterfaceTypeAttribute(ComInterfaceType.InterfaceIsDual)>
Public Interface ICalculator
    Function GetMyString() As String
End Interface
