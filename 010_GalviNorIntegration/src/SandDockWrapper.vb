' Wraps a SandDock docking manager so callers can bring a tabbed document forward by its caption,
' list the dock controls, and save or restore the docking layout in a file. Serialize stores the
' manager's layout string in a SandDockInfo and writes it with a BinaryFormatter. Deserialize
' reads that object back through a binder that accepts only the layout types, applies the layout
' to the manager and returns the string. The manager comes from the constructor or the
' DockingManager property, and ChangeSelectedTab, GetDockControls and Serialize return early when
' it is Nothing.
Imports Microsoft.VisualBasic
Imports System
Imports System.Collections.Generic
Imports System.Windows.Forms
Imports TD.SandDock
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Runtime.Serialization

Public Class SandDockWrapper

	Private mobjDockingManager As SandDockManager

#Region "Properties"
	Public Property DockingManager() As SandDockManager
		Get
			Return mobjDockingManager
		End Get
		Set(ByVal value As SandDockManager)
			mobjDockingManager = value
		End Set
	End Property

#End Region

#Region "Constructor"
	Public Sub New(ByRef DockingManager As SandDockManager)
		mobjDockingManager = DockingManager
	End Sub
#End Region


#Region "Public methods"
	''' <summary>
	''' Walks the dock controls in the order the manager returns them and opens the first
	''' TabbedDocument whose caption equals TabName; other control kinds with the same caption are
	''' skipped, and False means no manager or no match.
	''' </summary>
	Public Function ChangeSelectedTab(ByVal TabName As String) As Boolean
		If mobjDockingManager Is Nothing Then
			Return False
		Else
            For Each lobjControl As DockControl In mobjDockingManager.GetDockControls()
				If TypeOf lobjControl Is TabbedDocument AndAlso lobjControl.Text = TabName Then
					lobjControl.Open()
					Return True
				End If
			Next
			Return False
		End If
	End Function

	''' <summary>
	''' Gives Nothing rather than an empty array when no manager is attached, so callers must test
	''' for Nothing before iterating.
	''' </summary>
	Public Function GetDockControls() As DockControl()
        If mobjDockingManager Is Nothing Then
			Return Nothing
		Else
            Return mobjDockingManager.GetDockControls()
		End If
	End Function

#End Region

#Region "Serialization Methods"
	''' <summary>
	''' Serialize the layout of the docking manager
	''' </summary>
	''' <param name="FilePath">The file path where the serialized control will be stored</param>
	Public Sub Serialize(ByVal FilePath As String)
		If mobjDockingManager Is Nothing Then
			Return
		End If

		If File.Exists(FilePath) Then      ' in case this is
			File.Delete(FilePath)            ' a file yet again
		End If

		Dim lstrmWriter As Stream = File.Create(FilePath)
		Dim lobjSerializer As New BinaryFormatter()
		' Only the layout string is filled in, so the written object keeps ActiveTab as Nothing
		' and Tabs as an empty list.
		Dim lobjSerialInfo As New SandDockInfo()
		lobjSerialInfo.PanelsLayoutInfo = mobjDockingManager.GetLayout()
		lobjSerializer.Serialize(lstrmWriter, lobjSerialInfo)
		lstrmWriter.Close()
	End Sub

	''' <summary>
	''' A missing file returns an empty string and leaves the current layout untouched; otherwise
	''' the stored layout is applied to the manager and also returned.
	''' </summary>
	Public Function Deserialize(ByVal FilePath As String) As String
		If Not File.Exists(FilePath) Then
			Return ""
		End If

		Dim lstrmReader As Stream = File.OpenRead(FilePath)
		Dim lobjDeserializer As New BinaryFormatter()
		' The binder is set before reading so every type named in the file is checked before it is
		' loaded.
		lobjDeserializer.Binder = New SandDockInfoBinder()
        Dim lobjSerialInfo As New SandDockInfo()

		' Finally closes the file even when deserialization or the cast fails; the exception still
		' propagates and SetLayout is not reached.
		Try
			lobjSerialInfo = DirectCast(lobjDeserializer.Deserialize(lstrmReader), SandDockInfo)
		Finally
			lstrmReader.Close()
		End Try

		mobjDockingManager.SetLayout(lobjSerialInfo.PanelsLayoutInfo)

		Return lobjSerialInfo.PanelsLayoutInfo
	End Function

	''' <summary>
	''' Only allows the types of the layout information to be read
	''' </summary>
	Private NotInheritable Class SandDockInfoBinder
		Inherits SerializationBinder

		''' <summary>
		''' Type.GetType with False returns Nothing for unknown names, which matches none of the
		''' allowed types, so unresolvable names also end in SerializationException and abort
		''' Deserialize.
		''' </summary>
		Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
			Dim lobjType As Type = Type.GetType(typeName & ", " & assemblyName, False)
			If lobjType Is GetType(SandDockInfo) OrElse lobjType Is GetType(StructTabInfo) OrElse _
			   lobjType Is GetType(StructTabInfo()) OrElse lobjType Is GetType(List(Of StructTabInfo)) OrElse _
			   lobjType Is GetType(String) Then
				Return lobjType
			End If
			Throw New SerializationException("Unexpected type in layout file: " & typeName)
		End Function
	End Class
#End Region

#Region "Events"

    Public Event OpenTab(ByVal Name As String, ByVal Tag As String)

#End Region

End Class

''' <summary>
''' BinaryFormatter stores the private fields, so renaming or retyping them changes what older
''' layout files can be read into.
''' </summary>
<Serializable()> _
Public Class SandDockInfo

	Private mstrPanelsLayoutInfo As String
	Private mobjActiveTab As String
	Private mcolTabs As List(Of StructTabInfo)

    Public Property PanelsLayoutInfo() As String
		Get
			Return mstrPanelsLayoutInfo
		End Get
		Set(ByVal value As String)
			mstrPanelsLayoutInfo = value
		End Set
	End Property

	Public Property ActiveTab() As String
		Get
			Return mobjActiveTab
		End Get
		Set(ByVal value As String)
			mobjActiveTab = value
		End Set
	End Property

	Public Property Tabs() As List(Of StructTabInfo)
		Get
			Return mcolTabs
		End Get
		Set(ByVal value As List(Of StructTabInfo))
			mcolTabs = value
		End Set
	End Property

#Region "Constructor"
	''' <summary>
	''' Defaults ensure Tabs is never Nothing after construction and the layout string starts empty.
	''' </summary>
	Public Sub New()
		mstrPanelsLayoutInfo = ""
		mobjActiveTab = Nothing
		mcolTabs = New List(Of StructTabInfo)()
	End Sub
#End Region

End Class


<Serializable()> _
Public Structure StructTabInfo

    Public TabName As String
    Public TabTag As String

#Region "Constructor"
    Public Sub New(ByVal TabName As String, ByVal TabTag As String)
		Me.TabName = TabName
		Me.TabTag = TabTag
	End Sub
#End Region

End Structure
