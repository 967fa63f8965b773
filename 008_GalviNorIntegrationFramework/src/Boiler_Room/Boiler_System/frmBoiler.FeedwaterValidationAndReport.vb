Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System
Imports GalviNor.Integration.Framework.BaseFramework.CustomControl
Imports GalviNor.Util.ModuleMessageBox
Imports GalviNor.Util.Constants
Imports GalviNor.Integration.Framework.GAMS
Imports System.Drawing.Printing
Imports GalviNor.Integration.Framework.Boiler_Room
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.Boiler_Room.BoilerCombustion_System
Imports GalviNor.Combustion.Combustion
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.Boiler_Room.Deaerator_System
Imports GalviNor.Integration.Framework.HeatExchange.Stream
Imports GalviNor.Util
Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery.Tunnel
Imports GalviNor.Integration.Framework.HeatExchange.Stream.BoilerStreams

Namespace Boiler_Room.Boiler_System
Partial Public Class frmBoiler
    Inherits System.Windows.Forms.Form
    Implements IBoilerForm, IBoilerForm(Of Boiler), IBoilerForm(Of BoilerCombustion), BaseFramework.View.IForm, BaseFramework.View.IMultiLangualForm, BaseFramework.View.IHelpForm

    #Region "Member Fields"

    #End Region

    #Region "Base"

    #End Region

    #Region "Methods"
    ''' <summary>
    ''' Validates the feedwater related information.
    ''' </summary>
    ''' <param name="sender">Object that contains the current value from the user.</param>
    ''' <param name="IsProposed">True indicates the proposed scenario needs to be validated.</param>
    Private Sub ValidateFeedwaterInformation(ByVal sender As Object, ByVal IsProposed As Boolean)
        'Get the temperature units.
        Dim WaterTemperatureUnit As Temperature.Unit = CType(ucCoolMakeupWaterInitialTemperature.ComboBox1.SelectedItem, Temperature.Unit)
        ' If no unit is selected, the text is read in the base unit, so a number typed in is still
        ' used.
        If WaterTemperatureUnit Is Nothing Then
            WaterTemperatureUnit = Temperature.Unit.BaseUnit
        End If

        ' The condensate temperature has its own unit selector, separate from the makeup water
        ' selector.
        Dim CondensateTemperatureUnit As Temperature.Unit = CType(ucCoolCondensateReturnTemperature.ComboBox1.SelectedItem, Temperature.Unit)
        If CondensateTemperatureUnit Is Nothing Then
            CondensateTemperatureUnit = Temperature.Unit.BaseUnit
        End If

        'This is a temp variable to store the values that are in the textboxes.
        Dim decTempValue As Decimal = 0D
        ' These stay Nothing when the feedwater names no makeup or no condensate return stream.
        Dim objCondensateReturn As CondensateReturnStream = Nothing
        Dim objMakeupWater As MakeUpStream = Nothing

        If IsProposed Then
            If mobjProposedBoiler Is Nothing Then
                Return
            End If

            Dim strFeedwaterName As String = ""
            ' With a deaerator in place, the boiler is fed from the deaerator's feedwater. If that
            ' deaerator is Nothing, the name stays empty and the method returns below.
            If mobjProposedBoiler.HasDeaeratorInPlace Then
                If Not mobjProposedDeaerator Is Nothing Then
                    strFeedwaterName = mobjProposedDeaerator.FeedWaterName     'The boiler is fed through the deaerator exit feedwater
                End If
            Else
                strFeedwaterName = mobjProposedBoiler.FeedWaterName     'The boiler is fed through the boiler exit feedwater
            End If

            ' Without a feedwater name there is nothing to sync, so the form values are ignored
            ' for this scenario.
            If UtilModule.IsNullOrEmptyString(strFeedwaterName) Then
                Return
            End If

            'Syncronize the proposed feedwater.
            mobjProposedFeedwater = mobjController.HeatRecoveryTunnel.GetFeedwaterStream(strFeedwaterName, True)
            If mobjProposedFeedwater Is Nothing Then
                Return
            End If

            'Get the makeup stream.
            If Not UtilModule.IsNullOrEmptyString(mobjProposedFeedwater.MakeUpName) Then
                objMakeupWater = mobjController.HeatRecoveryTunnel.GetMakeUpStream(True, mobjProposedFeedwater.MakeUpName, strFeedwaterName)
            End If

            'Get the condensate return.
            If Not UtilModule.IsNullOrEmptyString(mobjProposedFeedwater.CondensateReturnName) Then
                objCondensateReturn = mobjController.HeatRecoveryTunnel.GetCondensateReturnStream(True, mobjProposedFeedwater.CondensateReturnName, strFeedwaterName)
            End If

            'Adjust the values in the form.

            'Makeup water temperature textbox.
            If Decimal.TryParse(txtProposedMakeUpWaterInitialTemp.Text, decTempValue) Then
                ' The comparison is made in the unit picked on the form. For example, 60 °C is
                ' shown as 140 °F, so typing 140 with °F selected leaves the stored temperature as
                ' it is.
                If Not objMakeupWater Is Nothing AndAlso Not objMakeupWater.InitialTemperature.Value(WaterTemperatureUnit).Equals(decTempValue) Then
                    objMakeupWater.InitialTemperature = New Temperature(decTempValue, WaterTemperatureUnit)
                    ' Only the textbox that raised the event sends its stream to the tunnel. The
                    ' other textboxes still write their values into the local objects, but they do
                    ' not push an update.
                    If sender Is txtProposedMakeUpWaterInitialTemp Then
                        mobjController.HeatRecoveryTunnel.UpdateHeatRecoveryStream(objMakeupWater, True, True)
                    End If
                End If      'If Not objMakeupWater.InitialTemperature.Value(WaterTemperatureUnit).Equals(decTempValue) Then
            End If      'If Decimal.TryParse(txtProposedMakeUpWaterInitialTemp.Text, decTempValue) Then

            'Condensate temperature textbox.
            If Decimal.TryParse(txtProposedCondensateTemperature.Text, decTempValue) Then
                If Not objCondensateReturn Is Nothing AndAlso Not objCondensateReturn.InitialTemperature.Value(CondensateTemperatureUnit).Equals(decTempValue) Then
                    objCondensateReturn.InitialTemperature = New Temperature(decTempValue, CondensateTemperatureUnit)
                    If sender Is txtProposedCondensateTemperature Then
                        mobjController.HeatRecoveryTunnel.UpdateHeatRecoveryStream(objCondensateReturn, True, True)
                    End If
                End If
            End If
            'Makeup water percentage textbox.
            If Decimal.TryParse(txtProposedMakeupPercent.Text, decTempValue) Then
                ' Writing and pushing happen only when the parsed share differs from the stored
                ' one, so text that has not changed raises no tunnel update.
                If Not decTempValue.Equals(mobjProposedFeedwater.MakeUpPercentage) Then
                    mobjProposedFeedwater.MakeUpPercentage = decTempValue
                    If sender Is txtProposedMakeupPercent Then
                        mobjController.HeatRecoveryTunnel.UpdateHeatRecoveryStream(mobjProposedFeedwater, True, True)
                    End If
                End If      'If Not decTempValue.Equals(mobjProposedFeedwater.MakeUpPercentage) Then
            End If      'If Decimal.TryParse(txtProposedMakeupPercent.Text, decTempValue) Then

        Else        'Base Boiler
            ' With no base boiler there is nothing to sync.
            If mobjBaseBoiler Is Nothing Then
                Return
            End If

            Dim strFeedwaterName As String = ""
            If mobjBaseBoiler.HasDeaeratorInPlace Then
                If Not mobjBaseDeaerator Is Nothing Then
                    strFeedwaterName = mobjBaseDeaerator.FeedWaterName     'The boiler is fed through the deaerator exit feedwater
                End If
            Else
                strFeedwaterName = mobjBaseBoiler.FeedWaterName     'The boiler is fed through the boiler exit feedwater
            End If

            If UtilModule.IsNullOrEmptyString(strFeedwaterName) Then
                Return
            End If

            'Syncronize the base feedwater.
            mobjBaseFeedwater = mobjController.HeatRecoveryTunnel.GetFeedwaterStream(strFeedwaterName, False)
            If mobjBaseFeedwater Is Nothing Then
                Return
            End If

            'Clone the feewater in order to prevent changing the name of the feedwater.
            mobjBaseFeedwater = CType(mobjBaseFeedwater.Clone, FeedwaterStream)

            'Get the makeup stream.
            If Not UtilModule.IsNullOrEmptyString(mobjBaseFeedwater.MakeUpName) Then
                objMakeupWater = mobjController.HeatRecoveryTunnel.GetMakeUpStream(False, mobjBaseFeedwater.MakeUpName, strFeedwaterName)
                If Not objMakeupWater Is Nothing Then
                    objMakeupWater = CType(objMakeupWater.Clone(), MakeUpStream)    'Do not change the name of the stream that is linked to the tunnel.
                End If
            End If

            'Get the condensate return.
            If Not UtilModule.IsNullOrEmptyString(mobjBaseFeedwater.CondensateReturnName) Then
                objCondensateReturn = mobjController.HeatRecoveryTunnel.GetCondensateReturnStream(False, mobjBaseFeedwater.CondensateReturnName, strFeedwaterName)
                If Not objCondensateReturn Is Nothing Then
                    objCondensateReturn = CType(objCondensateReturn.Clone(), CondensateReturnStream)    'Do not change the name of the stream that is linked to the tunnel.
                End If
            End If

            'Adjust the values in the form.


            'Makeup water temperature textbox.
            If Decimal.TryParse(txtBaseMakeUpWaterInitialTemp.Text, decTempValue) Then
                If Not objMakeupWater Is Nothing AndAlso Not objMakeupWater.InitialTemperature.Value(WaterTemperatureUnit).Equals(decTempValue) Then
                    objMakeupWater.InitialTemperature = New Temperature(decTempValue, WaterTemperatureUnit)
                    If sender Is txtBaseMakeUpWaterInitialTemp Then
                        mobjController.HeatRecoveryTunnel.UpdateHeatRecoveryStream(objMakeupWater, False, True)
                    End If

                End If      'If Not objMakeupWater.InitialTemperature.Value(WaterTemperatureUnit).Equals(decTempValue) Then
            End If      'If Decimal.TryParse(txtBaseMakeUpWaterInitialTemp.Text, decTempValue) Then

            'Condensate temperature textbox.
            If Decimal.TryParse(txtBaseCondensateTemperature.Text, decTempValue) Then
                If Not objCondensateReturn Is Nothing AndAlso Not objCondensateReturn.InitialTemperature.Value(CondensateTemperatureUnit).Equals(decTempValue) Then
                    objCondensateReturn.InitialTemperature = New Temperature(decTempValue, CondensateTemperatureUnit)
                    If sender Is txtBaseCondensateTemperature Then
                        mobjController.HeatRecoveryTunnel.UpdateHeatRecoveryStream(objCondensateReturn, False, True)
                    End If
                End If
            End If
            'Makeup water percentage textbox.
            If Decimal.TryParse(txtBaseMakeupPercent.Text, decTempValue) Then
                If Not decTempValue.Equals(mobjBaseFeedwater.MakeUpPercentage) Then
                    mobjBaseFeedwater.MakeUpPercentage = decTempValue
                    If sender Is txtBaseMakeupPercent Then
                        mobjController.HeatRecoveryTunnel.UpdateHeatRecoveryStream(mobjBaseFeedwater, False, True)
                    End If
                End If      'If Not decTempValue.Equals(mobjBaseFeedwater.MakeUpPercentage) Then
            End If      'If Decimal.TryParse(txtBaseMakeupPercent.Text, decTempValue) Then

        End If      'Proposed or Base boiler

    End Sub     'ValidateFeedwaterInformation()

    ''' <summary>
    ''' Prints the form UI.
    ''' </summary>
    Public Sub PrintReport() Implements BaseFramework.View.IReportBuilderForm.PrintReport
        ' The report is picked by the form's Name, so renaming the form changes which equipment
        ' report is printed.
        Me.mobjController.PrintEquipmentReport(Me.Name)
    End Sub

    ''' <summary>
    ''' Shows a PDF report of the form UI.
    ''' </summary>
    Public Sub ShowPdfReport() Implements BaseFramework.View.IReportBuilderForm.ShowPdfReport
        ' The PDF report is picked by the form's Name in the same way as the printed report.
        Me.mobjController.ShowEquipmentPdfReport(Me.Name)
    End Sub

    ''' <summary>
    ''' Check if the equipment objects have not been changed when referencing the GAMS dlls.
    ''' </summary>
    Private Function EqualsLocalHashCodes(ByVal IsProposed As Boolean) As Boolean
        ' Checks run in this order: deaerator, then feedwater, then boiler. The first mismatch
        ' returns False.
        Dim strFeedwaterName As String
        If IsProposed Then
            ' A scenario with no boiler counts as unchanged.
            If mobjProposedBoiler Is Nothing Then
                Return True
            End If

            ' Whether the deaerator is checked depends on DeaeratorName. Which feedwater is used
            ' further down depends on HasDeaeratorInPlace.
            If Not UtilModule.IsNullOrEmptyString(mobjProposedBoiler.DeaeratorName) Then        'The deaerator is included in the system.
                If mobjProposedDeaerator Is Nothing Then
                    Return False
                End If

                ' A stored hash code of -1 means no snapshot was taken, and it is treated as a
                ' change.
                If mintProposedDeaeratorHashCode = -1 Then
                    Return False
                End If

                If Not mintProposedDeaeratorHashCode.Equals(mobjProposedDeaerator.GetHashCode) Then
                    Return False
                End If
            End If

            ' This relies on the deaerator being set whenever HasDeaeratorInPlace is True.
            If mobjProposedBoiler.HasDeaeratorInPlace Then
                strFeedwaterName = mobjProposedDeaerator.FeedWaterName
            Else
                strFeedwaterName = mobjProposedBoiler.FeedWaterName
            End If

            If Not UtilModule.IsNullOrEmptyString(strFeedwaterName) Then        'The feedwater stream feeding the deaerator is included in the sytem
                If mobjProposedFeedwater Is Nothing Then
                    Return False
                End If

                If mintProposedFeedwaterHashCode = -1 Then
                    Return False
                End If

                ' The feedwater is compared with the form's own hash code and not with
                ' GetHashCode. That hash covers the name, the makeup share and the temperatures of
                ' the linked streams.
                If Not mintProposedFeedwaterHashCode.Equals(Me.CalculateFeedwaterStreamHashCode(mobjProposedFeedwater, True)) Then
                    Return False
                End If
            End If

            If mintProposedBoilerHashCode = -1 Then
                Return False
            End If

            ' The boiler is compared last, with its own GetHashCode.
            If Not mintProposedBoilerHashCode.Equals(mobjProposedBoiler.GetHashCode) Then
                Return False
            End If


        Else    'Base Scenario
            ' Same checks as the proposed scenario, run against the base objects and base hash
            ' codes.
            If mobjBaseBoiler Is Nothing Then
                Return True
            End If

            If Not UtilModule.IsNullOrEmptyString(mobjBaseBoiler.DeaeratorName) Then        'The deaerator is included in the system.
                If mobjBaseDeaerator Is Nothing Then
                    Return False
                End If

                If mintBaseDeaeratorHashCode = -1 Then
                    Return False
                End If

                If Not mintBaseDeaeratorHashCode.Equals(mobjBaseDeaerator.GetHashCode) Then
                    Return False
                End If
            End If

            ' This relies on the base deaerator being set whenever HasDeaeratorInPlace is True.
            If mobjBaseBoiler.HasDeaeratorInPlace Then
                strFeedwaterName = mobjBaseDeaerator.FeedWaterName
            Else
                strFeedwaterName = mobjBaseBoiler.FeedWaterName
            End If

            If Not UtilModule.IsNullOrEmptyString(strFeedwaterName) Then        'The feedwater stream feeding the deaerator is included in the sytem
                If mobjBaseFeedwater Is Nothing Then
                    Return False
                End If

                If mintBaseFeedwaterHashCode = -1 Then
                    Return False
                End If

                If Not mintBaseFeedwaterHashCode.Equals(Me.CalculateFeedwaterStreamHashCode(mobjBaseFeedwater, False)) Then
                    Return False
                End If
            End If

            If mintBaseBoilerHashCode = -1 Then
                Return False
            End If

            If Not mintBaseBoilerHashCode.Equals(mobjBaseBoiler.GetHashCode) Then
                Return False
            End If

        End If      'If IsProposed Then

        'There are no calculated portion of an equipment to validate here.

        Return True

    End Function        'EqualsLocalHashCodes

    ''' <summary>
    ''' Calculates the hash code value of the feedwater stream that is linked to a boiler or deaerator.
    ''' </summary>
    ''' <param name="Feedwater">Feedwater stream that is feeding the unit</param>
    ''' <param name="IsProposed">The scenario of the feedwater, whose makeup and condensate streams are read</param>
    ''' <returns>A hash code value of the feedwater object.</returns>
    ''' <remarks>
    '''  If any property of the FeedWater (other than the FeedWater name, and its makeup) is changed, then at the time of the update of tunnle information, the event of the stream being updated by the tunnel will take carre of reinitializing the coomputational module. This means that re calculating the hash code when the feedwater is uopated will return the same hash code as the form.
    '''  The value of the makeups are not important. what they make up will be as important.
    ''' </remarks>
    Public Function CalculateFeedwaterStreamHashCode(ByVal Feedwater As FeedwaterStream, ByVal IsProposed As Boolean) As Integer
        ' The linked streams are looked up by name through the tunnel, so the hash reflects the
        ' stream values held there.
        Dim objMakeupWater As MakeUpStream = Nothing
        If Not UtilModule.IsNullOrEmptyString(Feedwater.MakeUpName) Then
            objMakeupWater = mobjController.HeatRecoveryTunnel.GetMakeUpStream(IsProposed, Feedwater.MakeUpName, Feedwater.Name)
        End If

        Dim objCondensateReturn As CondensateReturnStream = Nothing
        If Not UtilModule.IsNullOrEmptyString(Feedwater.CondensateReturnName) Then
            objCondensateReturn = mobjController.HeatRecoveryTunnel.GetCondensateReturnStream(IsProposed, Feedwater.CondensateReturnName, Feedwater.Name)
        End If

        ' The hash starts from the feedwater name, so renaming the feedwater changes the hash
        ' code.
        Dim intHashCode As Integer = Feedwater.Name.GetHashCode

        ' Xor is order independent, so the same set of values gives the same hash code whichever
        ' order they are combined in.
        intHashCode = intHashCode Xor Feedwater.MakeUpPercentage.GetHashCode

        ' A missing makeup or condensate stream leaves the hash code unchanged and does not fail.
        If (Not objMakeupWater Is Nothing) Then
            intHashCode = intHashCode Xor objMakeupWater.InitialTemperature.GetHashCode
        End If

        If (Not objCondensateReturn Is Nothing) Then
            intHashCode = intHashCode Xor objCondensateReturn.InitialTemperature.GetHashCode
        End If

        Return intHashCode
    End Function


    #End Region

End Class
End Namespace
