' Shared helpers and result containers for Excel parsing and pinch analysis. ReleaseComObject,
' COMCollect and FindExcelSheetIndex are used together when reading a workbook. A sheet is found
' by name, each interop reference is released once it is done with, and a double garbage
' collection finalizes what remains. The two result structures run the pinch calculation inside
' their constructors, so creating one performs the whole analysis on the given streams. They keep
' the figures and pinch points and drop the calculator.
Namespace HeatExchange.PinchI.ExcelParser
Public Module ExcelParsing
    ''' <summary>
    ''' Releases an Excel COM object; an object of a workbook reader that is not COM has nothing
    ''' to release.
    ''' </summary>
    Public Function ReleaseComObject(ByVal o As Object) As Integer
        If o Is Nothing OrElse Not System.Runtime.InteropServices.Marshal.IsComObject(o) Then Return 0
        Return System.Runtime.InteropServices.Marshal.ReleaseComObject(o)
    End Function

    Public Enum enumParseSelection
        Streams
        Exchangers
        Both
    End Enum
    ''' <summary>
    ''' Name is the file name with ".xls" removed, passed through StripFilename. The constructor
    ''' runs Calculus with DeltaT and True on the given streams and keeps only the returned pinch
    ''' points.
    ''' </summary>
    Public Structure structPinchResults
        Public Name As String
        Public PinchPoints As PinchI.PinchPoint.PinchPointCollection
        Public Pinch As PinchI.CanPinch.DllCanPinch
        Public Streams As Stream.ProcessStreams
        Public DeltaT As Decimal
        Public Sub New(ByVal strName As String, ByVal dblDeltaT As Decimal,
                       ByVal arrStreams As Stream.ProcessStreams)
            Name = FileMapReducer.StripFilename(strName.Replace(".xls", ""))
            Pinch = New PinchI.CanPinch.DllCanPinch(False)
            Streams = arrStreams
            DeltaT = dblDeltaT
            PinchPoints = Pinch.Calculus(DeltaT, True, Streams)
            ' The calculator is dropped and a collection forced once its result has been stored.
            Pinch = Nothing
            System.GC.Collect()
        End Sub
    End Structure

    Public Structure structExchangerResults
        Public Name As String
        Public Pinch As PinchI.CanPinch.DllCanPinch
        Public PinchPoints As PinchI.PinchPoint.PinchPointCollection
        Public MinimumHotUtility As Decimal
        Public MinimumColdUtility As Decimal
        Public PinchTemperature As Decimal
        Public MinTemperatureForHotUtilityUsage As Decimal
        Public MaxTemperatureForColdUtilityUsage As Decimal
        Public ColdPinchTemperature As Decimal
        Public HotPinchTemperature As Decimal
        Public HotStreamLoad As Decimal
        Public ColdstreamLoad As Decimal
        Public Scope As Decimal
        Public CrossPinchScope As Decimal
        Public DTMin As Decimal
        Public DeltaT As Decimal
        Public Streams As Stream.ProcessStreams
        Public Exchangers As HeatExchanger.HeatExchangers

        ''' <summary>
        ''' The Pinch figures are copied only after Calculus has run on the streams. Scope and
        ''' CrossPinchScope come from a separate AnalyseGlobaleController given the same ΔT, taken
        ''' as Celsius, plus the same streams and exchangers.
        ''' </summary>
        Public Sub New(ByVal strName As String, ByVal decDeltaT As Decimal,
                       ByVal arrStreams As Stream.ProcessStreams,
                       ByVal arrExchangers As HeatExchanger.HeatExchangers)
            Name = FileMapReducer.StripFilename(strName.Replace(".xls", ""))
            Pinch = New PinchI.CanPinch.DllCanPinch(False)
            DeltaT = decDeltaT
            Streams = arrStreams
            Exchangers = arrExchangers

            PinchPoints = Pinch.Calculus(DeltaT, True, Streams)
            MinimumColdUtility = Pinch.MinimumColdUtility
            MinimumHotUtility = Pinch.MinimumHotUtility
            MinTemperatureForHotUtilityUsage = Pinch.MinTemperatureForHotUtilityUsage
            MaxTemperatureForColdUtilityUsage = Pinch.MaxTemperatureForColdUtilityUsage
            ColdPinchTemperature = Pinch.ColdPinchTemperature
            HotPinchTemperature = Pinch.HotPinchTemperature
            HotStreamLoad = Pinch.HotStreamLoad
            ColdstreamLoad = Pinch.ColdStreamLoad
            DTMin = Pinch.DTMin
            Dim objCA As New AnalyseGlobaleController
            objCA.DeltaT = New Units.DeltaTemperature(decDeltaT, Units.DeltaTemperature.Unit.Celsius)
            objCA.AllStreams = arrStreams
            objCA.HeatExchangers = arrExchangers
            ' Stored as a plain number in kilowatts, whatever unit the streams were built with.
            Scope = objCA.CalculateScope(arrStreams).Value(Units.HeatLoad.Unit.KiloWatt)
            CrossPinchScope = objCA.CalculateScopeSumCrossPinch(arrExchangers)
            objCA = Nothing
            Pinch = Nothing
            System.GC.Collect()
        End Sub

        ''' <summary>
        ''' Writes ten fields, each followed by the separator, so the result ends with one. With ";"
        ''' it reads Name;DeltaT;HotPinchTemperature;…;MinimumColdUtility;. Scope, CrossPinchScope
        ''' and DTMin are left out.
        ''' </summary>
        Public Overloads Function ToString(ByVal separator As String) As String
            Dim sbRes As New System.Text.StringBuilder
            sbRes.Append(Name)
            sbRes.Append(separator)
            sbRes.Append(DeltaT)
            sbRes.Append(separator)
            sbRes.Append(HotPinchTemperature)
            sbRes.Append(separator)
            sbRes.Append(ColdPinchTemperature)
            sbRes.Append(separator)
            sbRes.Append(MinTemperatureForHotUtilityUsage)
            sbRes.Append(separator)
            sbRes.Append(MaxTemperatureForColdUtilityUsage)
            sbRes.Append(separator)
            sbRes.Append(HotStreamLoad)
            sbRes.Append(separator)
            sbRes.Append(ColdstreamLoad)
            sbRes.Append(separator)
            sbRes.Append(MinimumHotUtility)
            sbRes.Append(separator)
            sbRes.Append(MinimumColdUtility)
            sbRes.Append(separator)
            Return sbRes.ToString()
        End Function
    End Structure

    ''' <summary>
    ''' Plain container of ten values; the constructor only copies its arguments and calculates
    ''' nothing.
    ''' </summary>
    Public Structure structExpectedPinchResult
        Public Name As String
        Public DeltaT As Decimal
        Public HotPinch As Decimal
        Public ColdPinch As Decimal
        Public MinimumHotUtility As Decimal
        Public MinimumColdUtility As Decimal
        Public Potential As Decimal
        Public HeatRecovered As Decimal
        Public HotStreamLoad As Decimal
        Public ColdStreamLoad As Decimal

        Public Sub New(ByVal name As String, ByVal deltaT As Decimal,
           ByVal hotPinch As Decimal, ByVal coldPinch As Decimal,
           ByVal minHotUtility As Decimal, ByVal mincoldUtility As Decimal,
           ByVal potential As Decimal, ByVal heatRecovered As Decimal,
           ByVal hotLoad As Decimal, ByVal coldLoad As Decimal)
            Me.Name = name
            Me.DeltaT = deltaT
            Me.HotPinch = hotPinch
            Me.ColdPinch = coldPinch
            Me.MinimumHotUtility = minHotUtility
            Me.MinimumColdUtility = mincoldUtility
            Me.Potential = potential
            Me.HeatRecovered = heatRecovered
            Me.HotStreamLoad = hotLoad
            Me.ColdStreamLoad = coldLoad
        End Sub
    End Structure

    ''' <summary>
    ''' Collects twice, waiting for finalizers each time. Objects freed by finalizers in the first
    ''' pass, such as runtime wrappers of COM objects, are only reclaimed by the second.
    ''' </summary>
    Public Sub COMCollect()
        System.GC.Collect()
        System.GC.WaitForPendingFinalizers()
        System.GC.Collect()
        System.GC.WaitForPendingFinalizers()
    End Sub

    ''' <summary>
    ''' Returns the 1-based index of the first worksheet whose name matches ignoring case, or -1
    ''' when none does. Chart and other non-worksheet sheets are released and skipped. Every sheet
    ''' reference fetched here is released before returning, so the caller must fetch the sheet
    ''' again by index.
    ''' </summary>
    Public Function FindExcelSheetIndex(ByVal Name As String, ByVal Workbook As Microsoft.Office.Interop.Excel.Workbook) As Integer
        Dim wSheet As Microsoft.Office.Interop.Excel.Worksheet = Nothing
        Dim i As Integer
        Dim res As Integer = -1
        Dim intRefCount As Integer
        For i = 1 To Workbook.Sheets.Count
            Dim objSheet As Object = Workbook.Sheets.Item(i)
            wSheet = TryCast(objSheet, Microsoft.Office.Interop.Excel.Worksheet)
            If wSheet Is Nothing Then
                intRefCount = System.Runtime.InteropServices.Marshal.ReleaseComObject(objSheet)
                Continue For
            End If
            If wSheet.Name.ToUpper.Equals(Name.ToUpper) Then
                intRefCount = ReleaseComObject(wSheet)
                wSheet = Nothing
                res = i
                Exit For
            End If
            intRefCount = ReleaseComObject(wSheet)
        Next
        wSheet = Nothing
        COMCollect()
        Return res
    End Function

End Module
End Namespace
