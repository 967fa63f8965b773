' Builds a ProcessStreams collection from the worksheet named "Stream" in an Excel workbook, and
' reads the minimum temperature difference from row 1, column 3 of that sheet. Reduce reads rows
' from row 3 onward until the activity column is blank. For each row it takes the name, the type,
' the supply and target temperatures and the heat load, and GenerateNewStream turns these into a
' ProcessStream using the default units. The unit and digit properties must be set before Reduce
' is called, because they are applied while each stream is built. A missing file or sheet, or a
' non-numeric cell, makes Reduce return False. Streams added before a failure stay in the
' collection.
Imports Microsoft.Office.Interop
Imports MigraDocCore.DocumentObjectModel
Imports System.IO
Imports GalviNor.Integration.Framework.HeatExchange.Stream

Namespace HeatExchange.PinchI.ExcelParser

    ''' <summary>
    ''' Parses an stream excel file to acquire a list of streams
    ''' </summary>
    Public Class StreamFileReducer

        ''' <summary>
        ''' The three default units are attached to every temperature, duty and flow value that
        ''' GenerateNewStream creates. Changing them after Reduce does not alter streams already
        ''' built.
        ''' </summary>
        Private mobjDefaultUnitTemperature As Units.Temperature.Unit = Units.Temperature.Unit.Celsius
        Private mobjDefaultUnitHeatLoad As Units.HeatLoad.Unit = Units.HeatLoad.Unit.KiloWatt
        Private mobjDefaultUnitMassFlow As Units.MassFlow.Unit = Units.MassFlow.Unit.KiloPerSecond
        ''' <summary>
        ''' Sets the decimal places used with Math.Round. Decimal rounding defaults to banker's
        ''' rounding: with one digit, 12.25 becomes 12.2 and 12.35 becomes 12.4. Math.Round accepts
        ''' only 0 to 28 digits and throws ArgumentOutOfRangeException for any other value.
        ''' </summary>
        Private mintNbdigits As Integer = 1
        Private mstrFilename As String
        Private mdblDeltaT As Decimal
        Private mobjStreams As ProcessStreams

#Region "Stream file constants"
        ''' <summary>
        ''' Excel column indexes are 1-based, and column 1 of the sheet is never read.
        ''' </summary>
        Private Const COL_NAME As Integer = 2 'number 1 included
        Private Const COL_SUPPLYTEMPERATURE As Integer = 3
        Private Const COL_TARGETTEMPERATURE As Integer = 4
        Private Const COL_HEATRATE As Integer = 5
        Private Const COL_HEATLOAD As Integer = 6
        Private Const COL_STREAMTYPE As Integer = 7
        ''' <summary>
        ''' The activity column also controls the loop: the first row whose activity cell is blank
        ''' ends the parse.
        ''' </summary>
        Private Const COL_ACTIVITY As Integer = 8
        Private Const COL_COMMENT As Integer = 9
#End Region

        ''' <summary>
        ''' Returns zero until Reduce has parsed row 1, column 3, and it is also zero when that cell
        ''' is not a number.
        ''' </summary>
        ReadOnly Property DeltaT() As Decimal
            Get
                Return mdblDeltaT
            End Get
        End Property

        ''' <summary>
        ''' Reduce never clears this collection, so calling it twice adds every row again, and the
        ''' duplicate names get numbered suffixes.
        ''' </summary>
        ReadOnly Property Streams() As ProcessStreams
            Get
                Return mobjStreams
            End Get
        End Property

        Property NumberOfDigits() As Integer
            Get
                Return mintNbdigits
            End Get
            Set(ByVal value As Integer)
                mintNbdigits = value
            End Set
        End Property

        Property DefaultUnitTemperature() As Units.Temperature.Unit
            Get
                Return mobjDefaultUnitTemperature
            End Get
            Set(ByVal value As Units.Temperature.Unit)
                mobjDefaultUnitTemperature = value
            End Set
        End Property

        Property DefaultUnitHeatLoad() As Units.HeatLoad.Unit
            Get
                Return mobjDefaultUnitHeatLoad
            End Get
            Set(ByVal value As Units.HeatLoad.Unit)
                mobjDefaultUnitHeatLoad = value
            End Set
        End Property

        Property DefaultUnitMassFlow() As Units.MassFlow.Unit
            Get
                Return mobjDefaultUnitMassFlow
            End Get
            Set(ByVal value As Units.MassFlow.Unit)
                mobjDefaultUnitMassFlow = value
            End Set
        End Property

        Public Sub New(ByVal Filename As String)
            mstrFilename = Filename
            mobjStreams = New ProcessStreams
        End Sub

        Public Function Reduce() As Boolean
            Dim result As Integer = -1
            If Not System.IO.File.Exists(mstrFilename) Then Return False

            ' Failures after the workbook is open set this flag to False and leave the loop, so
            ' the Excel cleanup at the end still runs.
            Dim StreamFileSucceeded As Boolean = True
            Dim currentRow As Integer = 1
            Dim streamName As String = ""
            Dim deltaTMin, deltaTMax, shift_temperature, HeatLoad As Decimal
            deltaTMin = Decimal.Zero
            deltaTMax = Decimal.Zero
            shift_temperature = Decimal.Zero
            HeatLoad = Decimal.Zero
            Dim type As String = ""
            Dim activity As String = "'"
            Dim newStream As ProcessStream = Nothing
            Dim value As String = ""
            Dim objExcelApp As New Excel.Application
            Dim streamType As Stream.StreamType.enumStreamType = Stream.StreamType.enumStreamType.Other
            Dim objExcelWorkbook As Excel.Workbook = objExcelApp.Workbooks.Open(mstrFilename, False, True)
            ' An index of -1 or less means no sheet named "Stream" exists. The workbook and Excel
            ' are then closed and released before returning False.
            Dim intExcelSheetIndex As Integer = ExcelParsing.FindExcelSheetIndex("Stream", objExcelWorkbook)
            If intExcelSheetIndex <= -1 Then 'The specified worksheet was not found
                objExcelWorkbook.Close()
                result = ReleaseComObject(objExcelWorkbook)
                objExcelWorkbook = Nothing
                objExcelApp.Quit()
                result = ReleaseComObject(objExcelApp)
                objExcelApp = Nothing
                ExcelParsing.COMCollect()
                Return False
            End If
            Dim excelWorksheet As Excel.Worksheet = objExcelWorkbook.Sheets(intExcelSheetIndex)
            Dim excelRange As Excel.Range = excelWorksheet.Cells(currentRow, 3)
            ' If this is not a number, the flag is False before the loop starts, so no rows are
            ' read and Reduce returns False.
            If Not Decimal.TryParse(excelRange.Text.ToString(), mdblDeltaT) Then StreamFileSucceeded = False 'Not a number
            ' Row 2 is skipped, so stream rows start on row 3.
            currentRow = 3
            result = ReleaseComObject(excelRange)
            excelRange = excelWorksheet.Cells(currentRow, COL_ACTIVITY)
            ' VB's And does not short-circuit, so the activity cell's Text is read even after the
            ' flag is False.
            While Not excelRange.Text.Equals("") And StreamFileSucceeded
                result = ReleaseComObject(excelRange)
                excelRange = excelWorksheet.Cells(currentRow, COL_NAME)
                streamName = excelRange.Text.ToString()
                result = ReleaseComObject(excelRange)
                excelRange = excelWorksheet.Cells(currentRow, COL_STREAMTYPE)
                ' The column 7 type text is kept in the activity variable and later passed to
                ' GenerateNewStream.
                activity = excelRange.Value.ToString()
                streamType = ExchangerFileReducer.ParseFluidType(activity, True)
                ' Hot utilities, cold utilities and the environment ignore the sheet's
                ' temperatures and get a fixed supply of 1000 and target of 999.
                If streamType = Stream.StreamType.enumStreamType.HotUtility Or streamType = Stream.StreamType.enumStreamType.Environment Or streamType = Stream.StreamType.enumStreamType.ColdUtility Then
                    deltaTMin = 1000
                    deltaTMax = 999
                Else
                    result = ReleaseComObject(excelRange)
                    excelRange = excelWorksheet.Cells(currentRow, COL_SUPPLYTEMPERATURE)
                    value = Convert.ToString(excelRange.Value)
                    ' Only process streams reach this check. A non-numeric supply or target
                    ' temperature ends the loop with failure, and the open range is released after
                    ' the loop.
                    If Not Decimal.TryParse(value, deltaTMin) Then
                        StreamFileSucceeded = False
                        Exit While
                    End If
                    result = ReleaseComObject(excelRange)
                    excelRange = excelWorksheet.Cells(currentRow, COL_TARGETTEMPERATURE)
                    value = Convert.ToString(excelRange.Value)
                    If Not Decimal.TryParse(value, deltaTMax) Then
                        StreamFileSucceeded = False
                        Exit While
                    End If
                End If
                result = ReleaseComObject(excelRange)
                excelRange = excelWorksheet.Cells(currentRow, COL_HEATLOAD)
                value = Convert.ToString(excelRange.Value)
                ' A negative heat load is made positive. With one digit, -250.46 becomes 250.46,
                ' which rounds to 250.5.
                If Not Decimal.TryParse(value, HeatLoad) Then
                    result = ReleaseComObject(excelRange)
                    StreamFileSucceeded = False
                    Exit While
                Else
                    HeatLoad = Math.Abs(HeatLoad)
                End If
                ' The stream is built before column 5 is checked, so if that check fails the
                ' stream is dropped and never added.
                newStream = GenerateNewStream(streamName, Math.Round(deltaTMin, mintNbdigits), Math.Round(deltaTMax, mintNbdigits), Math.Round(HeatLoad, mintNbdigits), activity)
                result = ReleaseComObject(excelRange)
                excelRange = excelWorksheet.Cells(currentRow, COL_HEATRATE)
                value = Convert.ToString(excelRange.Value)
                ' Column 5 must hold a number or the whole reduction fails. The parsed value is
                ' not passed to the stream.
                If Not Decimal.TryParse(value, shift_temperature) Then
                    result = ReleaseComObject(excelRange)
                    StreamFileSucceeded = False
                    Exit While
                End If
                result = ReleaseComObject(excelRange)
                excelRange = excelWorksheet.Cells(currentRow, COL_ACTIVITY)
                value = excelRange.Text.ToString()
                ' The comparison ignores case, so "Off" or "OFF" unchecks the stream, and any
                ' other non-blank text checks it.
                If value.ToLower.Equals("off") Then
                    newStream.ModuleGlobalChecked = False
                Else
                    newStream.ModuleGlobalChecked = True
                End If
                ' A duplicate name is renamed before the stream is added. If "H1" already exists,
                ' the new stream becomes "H1(2)".
                If mobjStreams.Contains(newStream.Name) Then newStream.Name = FindNewStreamName(newStream.Name, mobjStreams)
                mobjStreams.Add(newStream)
                currentRow += 1
                result = ReleaseComObject(excelRange)
                excelRange = excelWorksheet.Cells(currentRow, COL_ACTIVITY)
            End While
            result = ReleaseComObject(excelRange)
            excelRange = Nothing
            result = ReleaseComObject(excelWorksheet)
            excelWorksheet = Nothing
            objExcelWorkbook.Close()
            result = ReleaseComObject(objExcelWorkbook)
            objExcelWorkbook = Nothing
            objExcelApp.Workbooks.Close()
            objExcelApp.Quit()
            result = ReleaseComObject(objExcelApp)
            objExcelApp = Nothing
            ExcelParsing.COMCollect()
            ' Returns the flag; Streams keeps every row added before any failure.
            Return StreamFileSucceeded
        End Function

        ''' <summary>
        ''' Tries suffixes (2), (3) and so on, returning the first name the collection does not
        ''' contain. If "P" and "P(2)" both exist, "P" becomes "P(3)". The collection is only read
        ''' here.
        ''' </summary>
        Public Shared Function FindNewStreamName(ByVal Name As String, ByRef Streams As ProcessStreams) As String
            Dim NewName As String = ""
            Dim found As Boolean = False
            Dim j As Integer = 2
            While Not found
                NewName = Name & "(" & j.ToString() & ")"
                found = (Not Streams.Contains(NewName))
                j += 1
            End While
            Return NewName
        End Function

        ''' <summary>
        ''' Every stream gets a flow rate of 1 in the default mass-flow unit and a substance state
        ''' of Gas, whatever the sheet says.
        ''' </summary>
        Private Function GenerateNewStream(ByVal Name As String, ByVal SupplyTemperature As Decimal, ByVal TargetTemperature As Decimal, ByVal HeatLoad As Decimal, ByVal Type As String) As ProcessStream
            Dim Stream As New ProcessStream
            With Stream
                .Name = Name
                .InitialTemperature = New Units.Temperature(SupplyTemperature, mobjDefaultUnitTemperature)
                .FinalTemperature = New Units.Temperature(TargetTemperature, mobjDefaultUnitTemperature)
                .Duty = New Units.HeatLoad(HeatLoad, mobjDefaultUnitHeatLoad)
                .FlowRate = New Units.MassFlow(Decimal.One, mobjDefaultUnitMassFlow)
                ' IsHotStream is read only after the temperatures and duty above have been
                ' assigned.
                .FluidType = ExchangerFileReducer.ParseFluidType(Type, .IsHotStream)
                .Fluid = HeatExchange.Stream.Substance.enumSubstanceState.Gas
            End With
            Return Stream
        End Function


    End Class

End Namespace
