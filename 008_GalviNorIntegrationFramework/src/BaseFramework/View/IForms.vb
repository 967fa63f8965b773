Namespace BaseFramework.View

    ''' <summary>
    ''' A form or control of the program: its event handlers are joined and left, and it shows
    ''' its data again on request.
    ''' </summary>
    Public Interface IForm
        Sub AddEventHandlers()
        Sub RemoveEventHandlers()
        Sub RefreshForm()
    End Interface

    ''' <summary>
    ''' A form whose texts follow the language chosen.
    ''' </summary>
    Public Interface IMultiLangualForm
        Inherits IForm
        Sub UpdateFormLabels()
    End Interface

    ''' <summary>
    ''' A form with a help button.
    ''' </summary>
    Public Interface IHelpForm
        Sub ShowHelp(ByVal sender As Object, ByVal e As EventArgs)
        Sub UpdateHelpInfo()
    End Interface

    ''' <summary>
    ''' A form showing calculated results.
    ''' </summary>
    Public Interface IResultsForm
        Sub RefreshResults()
    End Interface

    ''' <summary>
    ''' A form whose report can be printed or shown as PDF.
    ''' </summary>
    Public Interface IReportBuilderForm
        Sub PrintReport()
        Sub ShowPdfReport()
    End Interface

    ''' <summary>
    ''' The form of one equipment, base and proposed; it can be deleted or renamed.
    ''' </summary>
    Public Interface IEquipmentForm
        Inherits IForm
        Property EquipmentBase() As BaseEquipment
        Property EquipmentProposed() As BaseEquipment
        Sub Delete(ByVal sender As Object, ByVal e As EventArgs)
        Sub Rename(ByVal sender As Object, ByVal e As EventArgs)
    End Interface

    ''' <summary>
    ''' The form of an equipment giving heat to the heat-recovery streams.
    ''' </summary>
    Public Interface IHeatRecoveryEquipmentForm
        Sub RefreshHeatRecoveryResults()
        Sub RefreshPotentialResults()
    End Interface

End Namespace
