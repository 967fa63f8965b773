Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Public Class ImagesEquipment
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("GalviNor.Integration.Framework.ImagesEquipment", GetType(ImagesEquipment).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Public Shared ReadOnly Property Analysis_16x16px() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Analysis_16x16px", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public Shared ReadOnly Property Analysis_32x32px() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Analysis_32x32px", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public Shared ReadOnly Property Application_16x16px() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Application_16x16px", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public Shared ReadOnly Property Blowdown_32x32px() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Blowdown_32x32px", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public Shared ReadOnly Property Boiler_16x16px() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Boiler_16x16px", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public Shared ReadOnly Property Boiler_22x22px() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Boiler_22x22px", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public Shared ReadOnly Property Compressor_Air_22x22px() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Compressor_Air_22x22px", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public Shared ReadOnly Property Compressor_Air_32x32px_png() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Compressor_Air_32x32px_png", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public Shared ReadOnly Property Compressor_Refri_22x22px() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Compressor_Refri_22x22px", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public Shared ReadOnly Property Compressor_Refri_32x32px_png() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Compressor_Refri_32x32px_png", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public Shared ReadOnly Property CoolingSystem_16x16px() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CoolingSystem_16x16px", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public Shared ReadOnly Property CoolingSystem_32x32px_png() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CoolingSystem_32x32px_png", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public Shared ReadOnly Property Deaerator_16x16px() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Deaerator_16x16px", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public Shared ReadOnly Property Deaerator_32x32px_png() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Deaerator_32x32px_png", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public Shared ReadOnly Property Desuperheater_32x32px_png() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Desuperheater_32x32px_png", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public Shared ReadOnly Property Economizer_32x32px_png() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Economizer_32x32px_png", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public Shared ReadOnly Property Feedwater_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Feedwater_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public Shared ReadOnly Property Feedwater_32x32px_png() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Feedwater_32x32px_png", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public Shared ReadOnly Property Flash_Recovery_16x16px_png() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Flash_Recovery_16x16px_png", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public Shared ReadOnly Property Flash_Recovery_32x32px_png() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Flash_Recovery_32x32px_png", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public Shared ReadOnly Property Four_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Four_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public Shared ReadOnly Property Four_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Four_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public Shared ReadOnly Property Fuel_32x32px() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Fuel_32x32px", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public Shared ReadOnly Property GeneralInformation_16x16px() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GeneralInformation_16x16px", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public Shared ReadOnly Property GeneralInformation_22x22px() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GeneralInformation_22x22px", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public Shared ReadOnly Property GeneralInformation_32x32px() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GeneralInformation_32x32px", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public Shared ReadOnly Property Heat_Recovery_16x16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Heat_Recovery_16x16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public Shared ReadOnly Property Oilcooler_32x32px_png() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Oilcooler_32x32px_png", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public Shared ReadOnly Property ProcessHeating_22x22px() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ProcessHeating_22x22px", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public Shared ReadOnly Property Report_16x16px() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Report_16x16px", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public Shared ReadOnly Property Report_32x32px() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Report_32x32px", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public Shared ReadOnly Property Subcooler_32x32px_png() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Subcooler_32x32px_png", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public Shared ReadOnly Property Supercharger_32x32px_png() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Supercharger_32x32px_png", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public Shared ReadOnly Property blowdown_16x16px() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("blowdown_16x16px", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public Shared ReadOnly Property boiler1_4() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("boiler1_4", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public Shared ReadOnly Property boiler2_4() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("boiler2_4", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public Shared ReadOnly Property boiler_32x32px() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("boiler_32x32px", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public Shared ReadOnly Property compresseur1_2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("compresseur1_2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public Shared ReadOnly Property compresseur2_2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("compresseur2_2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public Shared ReadOnly Property compressor_air_16x16px() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("compressor_air_16x16px", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public Shared ReadOnly Property compressor_refri_16x16px() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("compressor_refri_16x16px", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public Shared ReadOnly Property desuperheater_16x16px() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("desuperheater_16x16px", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public Shared ReadOnly Property diagnostic_16x16px() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("diagnostic_16x16px", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public Shared ReadOnly Property diagnostic_32x32px() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("diagnostic_32x32px", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public Shared ReadOnly Property economizer_16x16px() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("economizer_16x16px", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public Shared ReadOnly Property excel_icon_32x32px() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("excel_icon_32x32px", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public Shared ReadOnly Property heatrecovery_32x32px_png() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("heatrecovery_32x32px_png", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public Shared ReadOnly Property oilcooler_16x16px() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("oilcooler_16x16px", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public Shared ReadOnly Property refrigeration1_2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("refrigeration1_2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public Shared ReadOnly Property refrigeration2_2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("refrigeration2_2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public Shared ReadOnly Property refrigeration3_2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("refrigeration3_2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public Shared ReadOnly Property refrigeration4_2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("refrigeration4_2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public Shared ReadOnly Property schema4() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("schema4", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public Shared ReadOnly Property stream_16x16px() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("stream_16x16px", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public Shared ReadOnly Property stream_32x32px() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("stream_32x32px", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public Shared ReadOnly Property subcooler_16x16px() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("subcooler_16x16px", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public Shared ReadOnly Property supercharger_16x16px() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("supercharger_16x16px", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
    End Class
End Namespace
