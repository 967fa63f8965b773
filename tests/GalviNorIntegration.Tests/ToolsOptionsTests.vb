' Drives Tools > Options on a new main controller and checks what the controller keeps afterwards.
' ShowOptions registers a dialog answer through ProjectFileTests.AnswerNextDialog before
' ShowOptionsForm opens the dialog. That answer runs the test's Choose action and then clicks OK
' or Cancel through Click, which first brings every enclosing tab page to the front. The tests
' cover the imperial preset, a unit picked by hand, Cancel discarding the preset, and the stored
' language.
Imports System.Windows.Forms
Imports GalviNor.Integration
Imports GalviNor.Integration.Framework.ToolsOptions
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Units

Public Class ToolsOptionsTests

    ''' <summary>
    ''' Opens Tools > Options on a new main controller, lets Choose work in the dialog, then
    ''' presses its OK or Cancel button.
    ''' </summary>
    Private Shared Function ShowOptions(Choose As Action(Of Form), Button As String) As MainController
        Dim objController As New MainController()
        Dim objOptions As New ToolsOptionsController(objController)
        ' The answer is registered before ShowOptionsForm, which does not return until the dialog
        ' is closed. The answer is disposed only after the dialog returns.
        Using ProjectFileTests.AnswerNextDialog(Sub(objForm)
                                                    Choose(objForm)
                                                    Click(objForm, Button)
                                                End Sub)
            objOptions.ShowOptionsForm()
        End Using
        Return objController
    End Function

    ''' <summary>
    ''' Shows the tab that holds the control, as a user would, then clicks it (buttons and radio
    ''' buttons both have PerformClick; a control on a hidden tab ignores it).
    ''' </summary>
    Private Shared Sub Click(objForm As Form, Name As String)
        ' Controls.Find searches nested children, and indexing with (0) throws if no control has
        ' that name. Declaring the result as Object makes PerformClick bind at run time, so one
        ' call serves both Button and RadioButton.
        Dim objControl As Object = objForm.Controls.Find(Name, True)(0)
        Dim objParent As Control = CType(objControl, Control).Parent
        ' Every ancestor is walked, so a control on a tab nested inside another tab has both tabs
        ' selected; a TabPage's parent is its TabControl.
        While objParent IsNot Nothing
            If TypeOf objParent Is TabPage Then CType(objParent.Parent, TabControl).SelectedTab = CType(objParent, TabPage)
            objParent = objParent.Parent
        End While
        objControl.PerformClick()
    End Sub

    <Fact>
    Public Sub ImperialPresetReachesTheMainController()
        Dim objController As MainController = ShowOptions(Sub(objForm) Click(objForm, "cmdImperial"), "OK_Button")

        ' Units are compared by symbol, so the check does not depend on whether the controller
        ' holds the preset's objects or copies of them.
        Assert.Equal(Setting.ImperialUnits.TemperatureUnit.CurrentUnitSymbol, objController.DefaultUnitTemperature.CurrentUnitSymbol)
        Assert.Equal(Setting.ImperialUnits.PressureUnit.CurrentUnitSymbol, objController.DefaultUnitPressure.CurrentUnitSymbol)
        Assert.Equal(Setting.ImperialUnits.MassCostUnit.CurrentUnitSymbol, objController.DefaultUnitMassCost.CurrentUnitSymbol)
        Assert.Equal(Setting.ImperialUnits.MassCostTimeUnit.CurrentUnitSymbol, objController.DefaultUnitMassCostTime.CurrentUnitSymbol)
    End Sub

    <Fact>
    Public Sub UnitChosenByHandReachesTheMainControllerAndCancelKeepsIt()
        Dim objChosen As Object = Nothing
        Dim objController As MainController = ShowOptions(Sub(objForm)
                                                              Dim objCombo As ComboBox = CType(objForm.Controls.Find("cboMassCostTime", True)(0), ComboBox)
                                                              ' Flips between the first two items so the selection
                                                              ' always changes whatever the default is; the combo
                                                              ' needs at least two items.
                                                              objCombo.SelectedIndex = If(objCombo.SelectedIndex = 0, 1, 0)
                                                              objChosen = objCombo.SelectedItem
                                                          End Sub, "OK_Button")
        ' The stored symbol is turned back into a unit object so it can be compared with the combo
        ' item that was picked.
        Assert.Equal(objChosen, UnitUtil.SymbolToUnit(objController.DefaultUnitMassCostTime.CurrentUnitSymbol, MassCostTime.Unit.BaseUnit))

        Dim strDefault As String = Setting.DefaultUnits.TemperatureUnit.CurrentUnitSymbol
        ' ShowOptions creates a new controller, so this checks Cancel from the defaults rather
        ' than from the unit picked above.
        objController = ShowOptions(Sub(objForm) Click(objForm, "cmdImperial"), "Cancel_Button")
        Assert.Equal(strDefault, objController.DefaultUnitTemperature.CurrentUnitSymbol)
    End Sub

    <Fact>
    Public Sub LanguageChosenIsStored()
        Dim objController As MainController = ShowOptions(Sub(objForm) Click(objForm, "rbFrench"), "OK_Button")
        Dim enumStored As LanguageSelection = objController.Language
        ' The language is read before it is set back to English, so the reset happens even when
        ' the assertion below fails.
        objController.Language = LanguageSelection.English

        Assert.Equal(LanguageSelection.French, enumStored)
    End Sub

End Class
