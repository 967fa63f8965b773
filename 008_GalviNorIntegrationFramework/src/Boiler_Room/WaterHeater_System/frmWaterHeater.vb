' Declares the fields, events and constants of a Windows Forms dialog for a water heater and its
' boiler combustion data, set up to compare a base case with a proposed case. The class takes on
' several form roles through the interfaces it implements. It raises separate events for
' validation errors, water heater updates and combustion updates, so a listener can tell which
' kind of value changed. Integer ID constants name the labels the form shows, and layout constants
' give vertical positions and heights. Private fields hold the two heaters, a controller, a
' highlight manager and a results structure.
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.Boiler_Room.BoilerCombustion_System
Imports GalviNor.Integration.Framework.Boiler_Room.Equipment_System
Imports GalviNor.Integration.Framework.Boiler_Room.Calculation.RDPresults_System
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.Framework.Boiler_Room.Units_System
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.Tag_System
Imports GalviNor.Integration.Framework.Boiler_Room.Boiler_System
Imports GalviNor.Physics.Refrigerants
Imports GalviNor.Util.Form
Imports System.ComponentModel

Namespace Boiler_Room.WaterHeater_System
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmWaterHeater
    Inherits System.Windows.Forms.Form
    Implements Boilerroom_System.IBoilerForm,
            Boilerroom_System.IBoilerForm(Of WaterHeater),
            Boilerroom_System.IBoilerForm(Of BoilerCombustion),
            IForm,
            IMultiLangualForm,
            IHelpForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#Region "Constant Strings"

    'Form BaseFramework Dependencies
    Private Const STR_DELETE As Integer = 557 'DELETE
    Private Const STR_RENAME As Integer = 563 'RENAME
    ''' <summary>
    ''' STR_BASE_SMALL (900), STR_BASE_CASE (1202) and STR_BASE (1230) are three distinct IDs for
    ''' base case text, and the proposed case likewise has three. Keep them apart when changing one.
    ''' </summary>
    Private Const STR_BASE_SMALL As Integer = 900 'Base case 
    Private Const STR_PROPOSED_SMALL As Integer = 901

    'excess air 
    Private Const STR_FLUE_GAS_TEMP_AFTER_ECONOMIZER_BELOW_ACID_DEW_POINT As Integer = 1018

    Private Const STR_EXCESS_AIR As Integer = 1024
    'Menu
    Public Const STR_GENERALDESCRIPTION As Integer = 1200
    Public Const STR_AIRHUMIDITY As Integer = 1215

    Private Const STR_BASE_CASE As Integer = 1202 'Base case 
    Private Const STR_PROPOSED_CASE As Integer = 1203 'Proposed case 
    ''' <summary>
    ''' Shares 1946 with STR_COMBUSTIONCONDITION, so both names carry the same ID and editing one
    ''' value splits them.
    ''' </summary>
    Public Const STR_COMBUSTIONEFFICIENCYANDFLUEGAS As Integer = 1946
    Private Const STR_UNIT As Integer = 1201 'Unit
    'Menu Results
    Private Const STR_OPTIONALINFORMATION As Integer = 1947 'Optional input
    Private Const STR_BASE As Integer = 1230 'Base case 
    Private Const STR_PROPOSED As Integer = 1231 'Proposed case 
    Private Const STR_DIFFERENCE As Integer = 1232 'Difference
    Public Const STR_RESULTS As Integer = 1229 'Results
    Public Const STR_FUELTYPE As Integer = 1205 'Fuel Type

    Public Const STR_MAKEUPWATERTEMPERATURE As Integer = 1934 '"Make-up water temperature"

    Public Const STR_RETURNPERCENTAGE As Integer = 1935 'Return percent

    Public Const STR_FLOW As Integer = 1306
    Public Const STR_TEMPERATURE_IN As Integer = 1936 'Temperature in
    Public Const STR_TEMPERATURE_OUT As Integer = 1937 'Temperature out
    Public Const STR_CPIN As Integer = 1938
    Public Const STR_CPOUT As Integer = 1939

    Public Const STR_FLUEGASTEMPERATURE As Integer = 1245 'Fluegas temperature

    Private Const STR_CONTENT As Integer = 1941 'Loop type


    Public Const STR_RADIATION As Integer = 1951


    ''' <summary>
    ''' Holds the same value, 1944, as STR_DIRECTCONTACTLOOP, and STR_LOOPWITHEXCHANGER below holds
    ''' the same value, 1945, as STR_DIRECTCONTACTNOLOOP.
    ''' </summary>
    Public Const STR_LOOP As Integer = 1944 '"Direct-Contact With Loop"
    Public Const STR_LOOPWITHEXCHANGER As Integer = 1945 '"Direct-Contact Without Loop"

    Public Const STR_WATER As Integer = 934
    Public Const STR_OIL As Integer = 1942
    ''' <summary>
    ''' STR_HEATINGTYPE repeats this value, 1943, so the two names are interchangeable as IDs.
    ''' </summary>
    Public Const STR_DIRECTINDIRECT As Integer = 1943
    Public Const STR_DIRECT As Integer = 3506
    Public Const STR_INDIRECT As Integer = 3507


    Public Const STR_SURFACE As Integer = 1948 'Radiation surface m²
    Public Const STR_SURFACETEMPERATURE As Integer = 1949 'Surface Temperature                                
    Public Const STR_EMISSIVITYFACTOR As Integer = 1950 'Emissivity factor                                    

    Public Const STR_OPERATINGHOURS As Integer = 1212 'Operating Hours
    Private Const STR_WATERHEATER As Integer = 1904 'Water heater
    Private Const STR_OILHEATER As Integer = 1952 'Heat transfer fluid

    Public Const STR_HEATINGTYPE As Integer = 1943

    Private Const STR_HOTWATER As Integer = 1956 '"Water"

    Private Const STR_THERMALOIL As Integer = 1957 '"Oil"


    Private Const STR_DIRECTCONTACTLOOP As Integer = 1944 ' "Direct-Contact With Loop"


    Private Const STR_DIRECTCONTACTNOLOOP As Integer = 1945 ' "Direct-Contact Without Loop"
    Private Const STR_INDIRECTCONTACT As Integer = 1959

    Private Const STR_COMBUSTIONCONDITION As Integer = 1946 ' Combustion condition
    Public Const STR_COMBUSTIONAIRTEMPERATURE As Integer = 1214 '"Combustion air temperature"
    Public Const STR_AMBIENTTEMPERATURE As Integer = 1958

    Private Const STR_CONDENSATE As Integer = 1973

    'Tags
    Private Const STR_H_PER_YR As Integer = 110
#End Region
#Region "Private members"
    ''' <summary>
    ''' Row top positions, listed in order from fuel type down to operating hours. Each step is 23
    ''' or 24, except the step of 20 from 47 to 67, so inserting a row means shifting every later
    ''' offset.
    ''' </summary>
    Private Const TOP_FUEL_TYPE As Integer = 23
    Private Const TOP_LABELHEATER_TYPE As Integer = 47
    Private Const TOP_FLOWRATE As Integer = 67
    Private Const TOP_TEMPERATURE_IN As Integer = 91
    Private Const TOP_TEMPERATURE_OUT As Integer = 115
    Private Const TOP_CP_IN As Integer = 138
    Private Const TOP_CP_OUT As Integer = 161
    Private Const TOP_MAKEUP_PERCENTAGE As Integer = 185
    Private Const TOP_OPERATING_HOURS As Integer = 209
    ''' <summary>
    ''' The large height leaves 31 below the operating hours row top at 209, while the small height
    ''' of 213 leaves only 4.
    ''' </summary>
    Private Const HEIGHT_GENERAL_DESCRIPTION_LARGE As Integer = 240
    Private Const HEIGHT_GENERAL_DESCRIPTION_SMALL As Integer = 213

    Private Const COMBUSTION_PROPERTY_INDICATOR As Integer = 100
#End Region


    ''' <summary>
    ''' Exposed through IBoilerForm, so a host holding the form only by that interface can still
    ''' subscribe.
    ''' </summary>
    Public Event ValidationError As EventHandler(Of ValidationArgs) Implements IBoilerForm.ValidationError

    ''' <summary>
    ''' Fired when the calling form updated the database
    ''' </summary>
    ''' <remarks></remarks>
    Public Event WaterHeaterUpdated As EventHandler(Of UpdateEquipmentArg(Of WaterHeater)) Implements IBoilerForm(Of WaterHeater).ValueUpdated

    ''' <summary>
    ''' The form implements IBoilerForm(Of T) for two different types, so each ValueUpdated member
    ''' needs its own separately named event. This one carries BoilerCombustion data and
    ''' WaterHeaterUpdated carries WaterHeater data.
    ''' </summary>
    Public Event CombustionUpdated As EventHandler(Of UpdateEquipmentArg(Of BoilerCombustion)) Implements IBoilerForm(Of BoilerCombustion).ValueUpdated


#Region "Private attributes"
    ''' <summary>
    ''' The base and proposed heaters are typed by the IWaterHeater interface rather than by the
    ''' WaterHeater class named in the update event, so any implementation of that interface can be
    ''' assigned.
    ''' </summary>
    Private mobjBaseWaterHeater As IWaterHeater
    Private mobjProposedWaterHeater As IWaterHeater

    ''' <summary>
    ''' Held as an interface, so the form depends only on the members of IWaterheaterFormController.
    ''' </summary>
    Private mobjController As IWaterheaterFormController

    Private mobjHighlightManager As HighlightManager 'cause the control to change color
    Private mstructResults As structWaterHeaterLineNodes
#End Region

End Class

End Namespace
