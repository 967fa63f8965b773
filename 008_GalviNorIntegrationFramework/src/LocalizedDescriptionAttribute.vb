Imports System.ComponentModel
Imports System.Reflection

''' <summary>
''' Description of an enum member in the user's language: the text of the key in the resources
''' of the given type (a resource class with a shared ResourceManager). The key itself stands
''' where the resources hold no text for it.
''' </summary>
<AttributeUsage(AttributeTargets.All, AllowMultiple:=False)>
Public Class LocalizedDescriptionAttribute
    Inherits DescriptionAttribute

    Private ReadOnly mstrResourceKey As String
    Private ReadOnly mobjResourceType As Type

    Public Sub New(ByVal ResourceKey As String, ByVal ResourceType As Type)
        MyBase.New(ResourceKey)
        mstrResourceKey = ResourceKey
        mobjResourceType = ResourceType
    End Sub

    Public Overrides ReadOnly Property Description As String
        Get
            Dim objProperty As PropertyInfo = Nothing
            If mobjResourceType IsNot Nothing Then
                objProperty = mobjResourceType.GetProperty("ResourceManager", BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Static)
            End If
            If objProperty Is Nothing Then Return mstrResourceKey
            Dim objManager = TryCast(objProperty.GetValue(Nothing, Nothing), Resources.ResourceManager)
            Dim strText As String = If(objManager Is Nothing, Nothing, objManager.GetString(mstrResourceKey))
            Return If(String.IsNullOrEmpty(strText), mstrResourceKey, strText)
        End Get
    End Property

End Class

''' <summary>
''' Texts of the equipment parameters named by the enums' LocalizedDescription attributes.
''' </summary>
Public Class CILResources_Parameter

    Private Shared resourceMan As Global.System.Resources.ResourceManager

    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                resourceMan = New Global.System.Resources.ResourceManager("GalviNor.Integration.Framework.CILResources_Parameter", GetType(CILResources_Parameter).Assembly)
            End If
            Return resourceMan
        End Get
    End Property

End Class
