' Reads heat exchanger rows from the "Heat Exchanger" worksheet of an Excel workbook through
' Office interop. Each row becomes one HeatExchanger plus a hot and a cold ProcessStream. The
' constructor only stores the path and creates empty collections. Reduce opens the workbook
' read-only, reads the ΔT from row 1 and walks the rows from row 4, filling Exchangers and
' Streams. It returns False when the file, the sheet or a number cannot be read. Set the unit and
' digit properties before calling Reduce, because the object builders read them at that time, and
' ParseFluidType is shared so other code can use the same type-code mapping.
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop
Imports GalviNor.Integration.Framework.HeatExchange.PinchI.ExcelParser

Namespace HeatExchange

Public Class ExchangerFileReducer

#Region " Attributes "
    ''' <summary>
    ''' Units given to the plain numbers read from the sheet; the built objects keep the unit they
    ''' were created with, so changing these after Reduce does not change what was already read.
    ''' </summary>
    Private mobjDefaultUnitTemperature As Units.Temperature.Unit = Units.Temperature.Unit.Celsius
    Private mobjDefaultUnitHeatLoad As Units.HeatLoad.Unit = Units.HeatLoad.Unit.KiloWatt
    Private mobjDefaultUnitMassFlow As Units.MassFlow.Unit = Units.MassFlow.Unit.KiloPerSecond
    ''' <summary>
    ''' Decimal places used with Math.Round on every duty and temperature before it is stored; with
    ''' 1, a cell showing 150.46 is stored as 150.5.
    ''' </summary>
    Private mintNbdigits As Integer = 1
    ''' <summary>
    ''' Filled from row 1 of the duty column; TryParse leaves it at 0 when that cell is not a
    ''' number.
    ''' </summary>
    Private mdecDeltaT As Decimal = 0D
    ''' <summary>
    ''' Filled by Reduce: each sheet row adds one exchanger here and two streams to marrStreams.
    ''' </summary>
    Private marrExchangers As HeatExchanger.HeatExchangers
    Private marrStreams As Stream.ProcessStreams

    Private mstrFilename As String = ""

    ' Columns' indexes
    Private Const COL_ID As Integer = 1
    Private Const COL_NAME As Integer = 2
    Private Const COL_DUTY As Integer = 3

    ''' <summary>
    ''' Hot side of a row: stream name, type code, then supply and target temperatures, the last two
    ''' read only when the type is not a hot utility.
    ''' </summary>
    Private Const COL_HOT_STREAM_NAME As Integer = 4
    Private Const COL_HOT_STREAM_TYPE As Integer = 5
    Private Const COL_HOT_TEMPERATURE_INITIALE As Integer = 6
    Private Const COL_HOT_TEMPERATURE_FINALE As Integer = 7

    ''' <summary>
    ''' Cold side, same layout; its temperatures are skipped for cold utility and environment types.
    ''' </summary>
    Private Const COL_COLD_STREAM_NAME As Integer = 8
    Private Const COL_COLD_STREAM_TYPE As Integer = 9
    Private Const COL_COLD_TEMPERATURE_INITIALE As Integer = 10
    Private Const COL_COLD_TEMPERATURE_FINALE As Integer = 11
    Private Const COL_COMMENTS As Integer = 12
#End Region

#Region "Properties"
    ''' <summary>
    ''' Holds the row 1 value only after Reduce has run; before that it is 0.
    ''' </summary>
    Public ReadOnly Property DeltaT() As Decimal
        Get
            Return mdecDeltaT
        End Get
    End Property

    Public ReadOnly Property Exchangers() As HeatExchanger.HeatExchangers
        Get
            Return marrExchangers
        End Get
    End Property

    Public ReadOnly Property Streams() As Stream.ProcessStreams
        Get
            Return marrStreams
        End Get
    End Property

    ''' <summary>
    ''' Read on each rounding inside Reduce, so it must be set before Reduce is called.
    ''' </summary>
    Public Property NumberOfDigits() As Integer
        Get
            Return mintNbdigits
        End Get
        Set(ByVal Value As Integer)
            mintNbdigits = Value
        End Set
    End Property

    Public Property DefaultUnitTemperature() As Units.Temperature.Unit
        Get
            Return mobjDefaultUnitTemperature
        End Get
        Set(ByVal value As Units.Temperature.Unit)
            mobjDefaultUnitTemperature = value
        End Set
    End Property
    Public Property DefaultUnitHeatLoad() As Units.HeatLoad.Unit
        Get
            Return mobjDefaultUnitHeatLoad
        End Get
        Set(ByVal value As Units.HeatLoad.Unit)
            mobjDefaultUnitHeatLoad = value
        End Set
    End Property
    Public Property DefaultUnitMassFlow() As Units.MassFlow.Unit
        Get
            Return mobjDefaultUnitMassFlow
        End Get
        Set(ByVal value As Units.MassFlow.Unit)
            mobjDefaultUnitMassFlow = value
        End Set
    End Property
#End Region

#Region "Setup"
    ''' <summary>
    ''' The file is not opened here; any missing file is only detected by Reduce.
    ''' </summary>
    Public Sub New(ByVal Filename As String)
        mstrFilename = Filename
        marrExchangers = New HeatExchanger.HeatExchangers()
        marrStreams = New Stream.ProcessStreams()
    End Sub
#End Region

#Region "Functions"

    ''' <summary>
    ''' A missing file, a missing sheet or a non-numeric duty or temperature cell makes it return
    ''' False without throwing. An unreadable ΔT in row 1 only makes the final result False, and the
    ''' rows are still read. Rows are added to the collections as they are read, so an early False
    ''' leaves the rows before the failing one in Exchangers and Streams. An unknown type code
    ''' throws from ParseFluidType.
    ''' </summary>
    Public Function Reduce() As Boolean
        Dim res As Integer = -1
        Dim resultat As Boolean = True

        If Not System.IO.File.Exists(mstrFilename) Then
            Return False
        End If

        Dim intGencptr As Integer = 0
        Dim intCtr As Integer
        Dim strSExName As String = ""
        Dim strSExId As String
        Dim decSDty As Decimal = 0.0D
        Dim strSStName As String = ""
        Dim strCStName As String = ""
        Dim decSStParT1 As Decimal = 0.0D
        Dim decSStParT2 As Decimal = 0.0D
        Dim decCStParT1 As Decimal = 0.0D
        Dim decCStParT2 As Decimal = 0.0D
        Dim strSStType As String = ""
        Dim strCStType As String = ""
        Dim strComment As String = ""

        Dim objHeatExchanger As HeatExchanger.HeatExchanger = Nothing
        Dim objStream As Stream.ProcessStream = Nothing
        Dim objStream2 As Stream.ProcessStream = Nothing
        Dim objFluidType As Stream.StreamType.enumStreamType =
            Stream.StreamType.enumStreamType.Other
        Dim strReadValue As String = ""

        ' Open arguments are the path, UpdateLinks False and ReadOnly True, so the workbook is
        ' never written.
        Dim objExcelApp As Excel.Application = New Excel.Application()
        Dim objWkBook As Excel.Workbook = objExcelApp.Workbooks.Open(mstrFilename, False, True)
        Dim intSheetIndex As Integer = ExcelParsing.FindExcelSheetIndex("Heat Exchanger", objWkBook)
        ' A missing sheet closes the workbook, quits Excel and releases both COM references before
        ' returning False, so the Excel process can exit.
        If intSheetIndex <= -1 Then
            objWkBook.Close()
            res = ReleaseComObject(objWkBook)
            objWkBook = Nothing
            objExcelApp.Quit()
            res = ReleaseComObject(objExcelApp)
            objExcelApp = Nothing
            ExcelParsing.COMCollect()
            Return False
        End If
        ' On sélectionne la feuille de calcul des échangeurs
        Dim objWkSheet As Excel.Worksheet = CType(objWkBook.Sheets.Item(intSheetIndex), Excel.Worksheet)
        If IsNothing(objWkSheet) Then
            objWkBook.Close()
            res = ReleaseComObject(objWkBook)
            objWkBook = Nothing
            objExcelApp.Quit()
            res = ReleaseComObject(objExcelApp)
            objExcelApp = Nothing
            ExcelParsing.COMCollect()
            Throw New InvalidOperationException(
            "Heat Exchanger sheet not found. Please make sure the Excel spreadsheet containing your heat exchanger data is named ""Heat Exchanger"".")
        End If
        intCtr = 1
        ' Row 1 of the duty column holds the ΔT for the whole file; exchanger rows start at row 4.
        Dim objRange As Excel.Range = CType(objWkSheet.Cells(intCtr, COL_DUTY), Excel.Range)
        If Not Decimal.TryParse(Convert.ToString(objRange.Value), mdecDeltaT) Then resultat = False

        intCtr = 4
        Dim idRange As Excel.Range = CType(objWkSheet.Cells(intCtr, COL_ID), Excel.Range)
        Dim nameRange As Excel.Range = CType(objWkSheet.Cells(intCtr, COL_NAME), Excel.Range)

        ' Stops at the first row where both the ID and the name cells display empty text; a row
        ' with only one of them filled is still read.
        While Not (idRange.Text.Equals("") And nameRange.Text.Equals(""))
            strSExId = idRange.Text.ToString()
            ' An empty ID gets a generated one, HX1, HX2 and so on, counting only rows without an
            ' ID; the ID is used below only to rename duplicate exchangers.
            If strSExId.Equals("") Then
                intGencptr = intGencptr + 1
                strSExId = "HX" & intGencptr.ToString()
            End If
            strSExName = nameRange.Text.ToString()

            ' Each cell Range is released before objRange is pointed at the next cell, so only one
            ' of these COM references is held at a time.
            res = ReleaseComObject(objRange)
            objRange = CType(objWkSheet.Cells(intCtr, COL_DUTY), Excel.Range)
            ' Text is the cell's displayed string, so the number must parse as shown under the
            ' current culture.
            strReadValue = objRange.Text.ToString()
            If Not Decimal.TryParse(strReadValue, decSDty) Then
                Return False
            Else
                ' The sign is dropped: a duty of -150.46 becomes 150.46, so the sheet may give it
                ' either sign.
                decSDty = Math.Abs(decSDty)
            End If

            res = ReleaseComObject(objRange)
            objRange = CType(objWkSheet.Cells(intCtr, COL_HOT_STREAM_NAME), Excel.Range)
            strSStName = objRange.Text.ToString()
            res = ReleaseComObject(objRange)
            objRange = CType(objWkSheet.Cells(intCtr, COL_HOT_STREAM_TYPE), Excel.Range)
            strSStType = objRange.Text.ToString()
            objFluidType = ParseFluidType(strSStType, True)
            ' En cas de courant utility chaud, les valeurs
            ' de température sont déterminées automatiquement
            If objFluidType = Stream.StreamType.enumStreamType.HotUtility Then
                ' The hot temperature cells are not read at all in this case, so they may be
                ' empty.
                decSStParT1 = 1000
                decSStParT2 = 999
            Else
                res = ReleaseComObject(objRange)
                objRange = CType(objWkSheet.Cells(intCtr, COL_HOT_TEMPERATURE_INITIALE), Excel.Range)
                strReadValue = objRange.Text.ToString()
                If Not Decimal.TryParse(strReadValue, decSStParT1) Then
                    Return False
                End If
                res = ReleaseComObject(objRange)
                objRange = CType(objWkSheet.Cells(intCtr, COL_HOT_TEMPERATURE_FINALE), Excel.Range)
                strReadValue = objRange.Text.ToString()
                If Not Decimal.TryParse(strReadValue, decSStParT2) Then
                    Return False
                End If
            End If

            res = ReleaseComObject(objRange)
            objRange = CType(objWkSheet.Cells(intCtr, COL_COLD_STREAM_NAME), Excel.Range)
            strCStName = objRange.Text.ToString()

            res = ReleaseComObject(objRange)
            objRange = CType(objWkSheet.Cells(intCtr, COL_COLD_STREAM_TYPE), Excel.Range)
            strCStType = objRange.Text.ToString()
            objFluidType = ParseFluidType(strCStType, False)
            ' Cold utility and Environment types likewise get fixed values, 0 and 1, and their
            ' temperature cells are not read.
            If objFluidType = Stream.StreamType.enumStreamType.ColdUtility Or
                objFluidType = Stream.StreamType.enumStreamType.Environment Then
                decCStParT1 = 0
                decCStParT2 = 1
            Else
                res = ReleaseComObject(objRange)
                objRange = CType(objWkSheet.Cells(intCtr, COL_COLD_TEMPERATURE_INITIALE), Excel.Range)
                strReadValue = objRange.Text.ToString()
                If Not Decimal.TryParse(strReadValue, decCStParT1) Then
                    Return False
                End If
                res = ReleaseComObject(objRange)
                objRange = CType(objWkSheet.Cells(intCtr, COL_COLD_TEMPERATURE_FINALE), Excel.Range)
                strReadValue = objRange.Text.ToString()
                If Not Decimal.TryParse(strReadValue, decCStParT2) Then
                    Return False
                End If
            End If

            res = ReleaseComObject(objRange)
            objRange = CType(objWkSheet.Cells(intCtr, COL_COMMENTS), Excel.Range)
            strComment = objRange.Text.ToString()

            ' Both streams carry the exchanger's name and the same rounded duty; the hot one goes
            ' from decSStParT1 to decSStParT2 and the cold one from decCStParT1 to decCStParT2.
            objStream = GenerateNewStream(
                strSExName, strSStName, strSStType, Math.Round(decSStParT1, mintNbdigits),
                Math.Round(decSStParT2, mintNbdigits), Math.Round(decSDty, mintNbdigits))
            objStream2 = GenerateNewStream(
                strSExName, strCStName, strCStType, Math.Round(decCStParT1, mintNbdigits),
                Math.Round(decCStParT2, mintNbdigits), Math.Round(decSDty, mintNbdigits))
            objHeatExchanger = generateNewExchanger(
                strSExName, Math.Round(decSDty, mintNbdigits), strSStName,
                strCStName, strComment)
            ' A repeated exchanger name is prefixed with the row's ID, e.g. a second E1 on a row
            ' with ID 7 becomes 7-E1. Both streams are updated so they still point at their
            ' exchanger.
            If marrExchangers.Contains(objHeatExchanger.Name) Then
                objHeatExchanger.Name = strSExId & "-" & objHeatExchanger.Name
                objStream.ExchangerName = objHeatExchanger.Name
                objStream2.ExchangerName = objHeatExchanger.Name
            End If
            ' A name already present is given a numbered suffix, and the exchanger follows the new
            ' name. The hot stream is added before the cold one is checked, so a cold stream with
            ' the same name as its hot partner is also found by the check and renamed.
            If marrStreams.Contains(objHeatExchanger.Name, objStream.Name) Then
                objStream.Name = FindNewStreamName(objStream.Name)
                objHeatExchanger.HotStreamName = objStream.Name
            End If
            marrStreams.Add(New Stream.ProcessStream(objStream, True))
            If marrStreams.Contains(objHeatExchanger.Name, objStream2.Name) Then
                objStream2.Name = FindNewStreamName(objStream2.Name)
                objHeatExchanger.ColdStreamName = objStream2.Name
            End If
            marrStreams.Add(New Stream.ProcessStream(objStream2, True))
            ' Added last, after any renaming, so its stream names match the entries stored in
            ' marrStreams.
            marrExchangers.Add(New HeatExchanger.HeatExchanger(objHeatExchanger))

            ' Move to the next row and replace the two Ranges the loop condition reads.
            intCtr += 1
            res = ReleaseComObject(idRange)
            idRange = CType(objWkSheet.Cells(intCtr, COL_ID), Excel.Range)
            res = ReleaseComObject(nameRange)
            nameRange = CType(objWkSheet.Cells(intCtr, COL_NAME), Excel.Range)
        End While

        ' Close, release every remaining COM reference, quit Excel, then let COMCollect finalize
        ' leftover runtime wrappers so the Excel process can exit.
        objWkBook.Close()
        res = ReleaseComObject(objRange)
        objRange = Nothing
        res = ReleaseComObject(idRange)
        idRange = Nothing
        res = ReleaseComObject(objWkSheet)
        objWkSheet = Nothing
        res = ReleaseComObject(objWkBook)
        objWkBook = Nothing
        objExcelApp.Quit()
        res = ReleaseComObject(objExcelApp)
        objExcelApp = Nothing
        ExcelParsing.COMCollect()

        Return resultat
    End Function

    ''' <summary>
    ''' Tries Name-2, Name-3 and so on until marrStreams has no stream of that name; with H1 and
    ''' H1-2 already present, H1 gives H1-3.
    ''' </summary>
    Private Function FindNewStreamName(ByVal Name As String) As String
        Dim strName As String = ""
        Dim bolVerif As Boolean = False
        Dim intCurrentsuffix As Integer = 2
        While Not bolVerif
            strName = Name & "-" & intCurrentsuffix.ToString()
            bolVerif = Not marrStreams.Contains(strName)
            intCurrentsuffix += 1
        End While
        Return strName
    End Function

    ''' <summary>
    ''' The duty is wrapped in the default heat-load unit and ModuleGlobalChecked is set to True;
    ''' Reduce may still rename the exchanger and its stream names afterwards.
    ''' </summary>
    Private Function generateNewExchanger(ByVal Name As String, ByVal Duty As Decimal, ByVal HotStreamName As String, ByVal ColdStreamName As String, ByVal Comment As String) As HeatExchanger.HeatExchanger
        Dim newExchanger As HeatExchanger.HeatExchanger = _
            New HeatExchanger.HeatExchanger()
        newExchanger.Name = Name
        newExchanger.Duty = New Units.HeatLoad(Duty, mobjDefaultUnitHeatLoad)
        newExchanger.HotStreamName = HotStreamName
        newExchanger.ColdStreamName = ColdStreamName
        newExchanger.Comment = Comment
        newExchanger.ModuleGlobalChecked = True
        Return newExchanger
    End Function

    ''' <summary>
    ''' The fluid type comes from the stream's own IsHotStream result, computed after the
    ''' temperatures are set, not from the side of the sheet the stream was read from.
    ''' </summary>
    Private Function GenerateNewStream(ByVal ExchangerName As String, ByVal Name As String, ByVal Type As String, _
    ByVal SupplyTemperature As Decimal, ByVal TargetTemperature As Decimal, ByVal Duty As Decimal) As Stream.ProcessStream
        Dim newStream As Stream.ProcessStream = New Stream.ProcessStream()
        newStream.ExchangerName = ExchangerName
        newStream.Name = Name
        newStream.InitialTemperature = New Units.Temperature(SupplyTemperature, mobjDefaultUnitTemperature)
        newStream.FinalTemperature = New Units.Temperature(TargetTemperature, mobjDefaultUnitTemperature)
        newStream.Duty = New Units.HeatLoad(Duty, mobjDefaultUnitHeatLoad)
        newStream.FluidType = ParseFluidType(Type, newStream.IsHotStream())
        newStream.Fluid = 30 'Water in ModuleStream.LiquidFluidList
        Return newStream
    End Function

    ''' <summary>
    ''' Codes match ignoring case: "u-s" gives HotUtility on the hot side and ColdUtility on the
    ''' cold side, and ENV gives Environment on the cold side but Other on the hot side. BFW is
    ''' accepted as well. Any other code, an empty cell included, throws InvalidOperationException,
    ''' which Reduce does not catch.
    ''' </summary>
    Public Shared Function ParseFluidType(ByVal Type As String, ByVal IsHotStream As Boolean) As Stream.StreamType.enumStreamType
        ' Expected types: P, P-L,P-G, P-S, ENV, E-S, E-L, E-G,UWH, WFS,   U, U-B, U-S, U-O, U-A, U-W, U-R, U-WCT
        '                \___ Process ____/  \__ Effluent ___/ \_ Utility  __________________________________/
        '                                  \____________ Waste ____________/                 \_ Boiler Feed

        Select Case Type.ToUpper()
            Case "U-S", "U-O", "U-A", "U-W", "U-R", "U-WCT", "U"
                If IsHotStream Then _
                Return Stream.StreamType.enumStreamType.HotUtility Else _
                Return Stream.StreamType.enumStreamType.ColdUtility
            Case "U-B", "BFW"
                Return Stream.StreamType.enumStreamType.BoilerFeedWater
            Case "P", "P-L"
                Return Stream.StreamType.enumStreamType.ProcessLiquid
            Case "P-G"
                Return Stream.StreamType.enumStreamType.ProcessGas
            Case "P-S"
                Return Stream.StreamType.enumStreamType.ProcessSolid
            Case "ENV"
                If IsHotStream Then _
                Return Stream.StreamType.enumStreamType.Other Else _
                Return Stream.StreamType.enumStreamType.Environment
            Case "E-S"
                Return Stream.StreamType.enumStreamType.SolidEffluent
            Case "E-L"
                Return Stream.StreamType.enumStreamType.LiquidEffluent
            Case "E-G"
                Return Stream.StreamType.enumStreamType.GasEffluent
            Case "UWH"
                Return Stream.StreamType.enumStreamType.UtilityWasteHeat
            Case "WFS"
                Return Stream.StreamType.enumStreamType.WasteFlashSteam
            Case Else
                Throw New InvalidOperationException("Type de courant inconnu: " & Type & ". Les types alloués : " & _
                "P, P-L,P-G, P-S, ENV, E-S, E-L, E-G,UWH, WFS, U, U-B, U-S, U-O, U-A, U-W, U-R, U-WCT.")
        End Select
    End Function


#End Region

End Class

End Namespace
