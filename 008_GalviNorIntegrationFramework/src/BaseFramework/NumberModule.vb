Imports System.Runtime.CompilerServices
Imports GalviNor.Units

''' <summary>
''' The number helpers of GalviNor.Util.UtilModule (plain numbers) and GalviNor.Units.UnitUtil
''' (measures) under their shared names, for the code of this assembly that imports both modules:
''' each name is found here first, and each overload hands the call to the module that holds it.
''' The tests on one value (IsValidNumber, IsTreshold, IsNullOrEmptyString) are extensions too, for the code that
''' writes them after the value (Value.IsValidNumber). Friend: the parts that reference this one keep their own imports.
''' </summary>
Friend Module NumberModule

    Public Function FormatNumber(ByVal Value As Integer, Optional ByVal FormatProvider As IFormatProvider = Nothing) As String
        Return GalviNor.Util.UtilModule.FormatNumber(Value, FormatProvider)
    End Function

    Public Function FormatNumber(ByVal Value As Decimal, Optional ByVal Precision As Integer = 1, Optional ByVal FormatProvider As IFormatProvider = Nothing) As String
        Return GalviNor.Util.UtilModule.FormatNumber(Value, Precision, FormatProvider)
    End Function

    Public Function FormatNumber(ByVal Value As VolumeFlowLiquid, Optional ByVal Precision As Integer = 1, Optional ByVal FormatProvider As IFormatProvider = Nothing) As String
        Return GalviNor.Units.UnitUtil.FormatNumber(Value, Precision, FormatProvider)
    End Function

    Public Function FormatNumber(ByVal Value As VolumeFlowGas, Optional ByVal Precision As Integer = 1, Optional ByVal FormatProvider As IFormatProvider = Nothing) As String
        Return GalviNor.Units.UnitUtil.FormatNumber(Value, Precision, FormatProvider)
    End Function

    Public Function FormatNumber(ByVal Value As AMeasure, Optional ByVal Precision As Integer = 1, Optional ByVal FormatProvider As IFormatProvider = Nothing) As String
        Return GalviNor.Units.UnitUtil.FormatNumber(Value, Precision, FormatProvider)
    End Function

    <Extension()>
    Public Function IsValidNumber(ByVal Value As Decimal) As Boolean
        Return GalviNor.Util.UtilModule.IsValidNumber(Value)
    End Function

    Public Function IsValidNumber(ByVal Value As Double) As Boolean
        Return GalviNor.Util.UtilModule.IsValidNumber(Value)
    End Function

    Public Function IsValidNumber(ByVal Value As Single) As Boolean
        Return GalviNor.Util.UtilModule.IsValidNumber(Value)
    End Function

    <Extension()>
    Public Function IsValidNumber(ByVal Value As AMeasure) As Boolean
        Return GalviNor.Units.UnitUtil.IsValidNumber(Value)
    End Function

    <Extension()>
    Public Function IsTreshold(ByVal Value As Decimal) As Boolean
        Return GalviNor.Util.UtilModule.IsTreshold(Value)
    End Function

    <Extension()>
    Public Function IsTreshold(ByVal Value As AMeasure) As Boolean
        Return GalviNor.Units.UnitUtil.IsTreshold(Value)
    End Function

    <Extension()>
    Public Function IsNullOrEmptyString(ByVal Value As String) As Boolean
        Return GalviNor.Util.UtilModule.IsNullOrEmptyString(Value)
    End Function

    Public Function IsValidDenominator(ByVal Value As Decimal) As Boolean
        Return GalviNor.Util.UtilModule.IsValidDenominator(Value)
    End Function

    Public Function IsValidDenominator(ByVal Value As Double) As Boolean
        Return GalviNor.Util.UtilModule.IsValidDenominator(Value)
    End Function

    Public Function IsValidDenominator(ByVal Value As AMeasure, ByVal Unit As AMeasure.Unit) As Boolean
        Return GalviNor.Units.UnitUtil.IsValidDenominator(Value, Unit)
    End Function

    Public Function AreValidNumbers(ByVal ParamArray Values() As Decimal) As Boolean
        Return GalviNor.Util.UtilModule.AreValidNumbers(Values)
    End Function

    Public Function AreValidNumbers(ByVal ParamArray Values() As Single) As Boolean
        Return GalviNor.Util.UtilModule.AreValidNumbers(Values)
    End Function

    Public Function AreValidNumbers(ByVal ParamArray Values() As AMeasure) As Boolean
        Return GalviNor.Units.UnitUtil.AreValidNumbers(Values)
    End Function

End Module
