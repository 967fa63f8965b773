' Keeps a list of fuel/percentage entries together with their percentage-weighted average
' composition in FuelProperties. Each call to the Add defined here appends and then recalculates
' the whole average from every entry. Inherited List members such as Insert or Remove do not call
' it, so after them FuelProperties still reflects the last Add. Name lookups compare Fuel.Name
' with String.Equals, an exact case-sensitive match, and return the first hit in list order.
Option Strict On
Imports System.Collections.Generic

Namespace Fuel
  ''' <summary>
  ''' Groups a mix with associated percentages
  ''' </summary>
  <Serializable()>
  Public Class FuelMixPercentList
    Inherits List(Of FuelMixPercentProperties)
    Implements ICloneable

#Region " Properties "

    ''' <summary>
    ''' Assigning Nothing to this structure gives its all-zero default, which is what callers see
    ''' before the first Add.
    ''' </summary>
    Private _FuelProperties As FuelProperties

    Public ReadOnly Property FuelProperties As FuelProperties
      Get
        Return _FuelProperties
      End Get
    End Property

#End Region

#Region " Constructors "

    Public Sub New()
      ' Default Constructor
      MyBase.New()
      _FuelProperties = Nothing
    End Sub

    Private Sub New(ByVal value As FuelMixPercentList)
      ' MyClass.New runs this class's own default constructor rather than any override.
      MyClass.New()
      If value IsNot Nothing Then
        For Each mix As FuelMixPercentProperties In value
          ' Re-adding through Add recalculates FuelProperties after each entry, so the copy ends
          ' with the same weighted average as the source.
          Add(mix)
        Next
      End If
    End Sub

#End Region

#Region " Methods "

    Public Overloads Sub Add(ByVal mix As FuelMixPercentProperties)
      ' Adds to our list
      MyBase.Add(mix)
      ' Update the fuels properties
      CalculateFuelProperties()
    End Sub

    Public Overrides Function GetHashCode() As Integer
      ' Seeded with 23 and XORed per entry, so order does not matter, an empty list hashes to 23,
      ' and two entries with equal hashes cancel out.
      GetHashCode = 23
      For Each value As FuelMixPercentProperties In Me
        GetHashCode = GetHashCode Xor value.GetHashCode()
      Next
    End Function

    Public Function Contains(ByVal name As String) As Boolean
      For Each mix As FuelMixPercentProperties In Me
        ' A Nothing name never matches, because String.Equals with Nothing returns False.
        If mix.Fuel.Name.Equals(name) Then Return True
      Next
      Return False
    End Function

    Public Function Find(ByVal name As String) As FuelMixPercentProperties
      For Each mix As FuelMixPercentProperties In Me
        If mix.Fuel.Name.Equals(name) Then Return mix
      Next
      Return Nothing
    End Function

    Public Function IndexOf(ByVal name As String) As Integer
      For i As Integer = 0 To Count - 1
        If Me(i).Fuel.Name.Equals(name) Then Return i
      Next
      ' Returns -1 when nothing matches, like List.IndexOf.
      Return -1
    End Function

    ''' <summary>
    ''' Plain sum of the entries' percentages; it is 0 for an empty list and is not required to
    ''' reach 100.
    ''' </summary>
    Public Function CalculateTotalPercent() As Decimal
      CalculateTotalPercent = 0
      For Each mix As FuelMixPercentProperties In Me
        CalculateTotalPercent = CalculateTotalPercent + mix.Percentage
      Next
    End Function

    Private Sub CalculateFuelProperties()
      ' Resets our properties
      Dim Properties As FuelProperties = FuelProperties.Reset()
      Dim IndividualProperties As FuelProperties
      Dim totalPercent As Decimal = CalculateTotalPercent()
      ' A zero or negative total, such as an empty list, skips the loop and leaves all-zero
      ' properties, avoiding division by zero.
      If totalPercent > 0 Then
        For Each fuelPercent As FuelMixPercentProperties In Me
          IndividualProperties = fuelPercent.Fuel.Properties
          ' Each component is weighted by percentage over total: carbon 80 at 30% plus carbon 40
          ' at 10% gives 80*30/40 + 40*10/40 = 60 + 10 = 70, so percentages need not sum to 100.
          Properties.Hydrogen = Properties.Hydrogen + ((IndividualProperties.Hydrogen * fuelPercent.Percentage) / totalPercent)
          Properties.Nitrogen = Properties.Nitrogen + ((IndividualProperties.Nitrogen * fuelPercent.Percentage) / totalPercent)
          Properties.Oxygen = Properties.Oxygen + ((IndividualProperties.Oxygen * fuelPercent.Percentage) / totalPercent)
          Properties.Sulphur = Properties.Sulphur + ((IndividualProperties.Sulphur * fuelPercent.Percentage) / totalPercent)
          Properties.Water = Properties.Water + ((IndividualProperties.Water * fuelPercent.Percentage) / totalPercent)
          Properties.Ash = Properties.Ash + ((IndividualProperties.Ash * fuelPercent.Percentage) / totalPercent)
          Properties.Carbon = Properties.Carbon + ((IndividualProperties.Carbon * fuelPercent.Percentage) / totalPercent)
        Next
      End If
      ' Replaces the earlier result outright rather than adjusting it.
      _FuelProperties = Properties
    End Sub

    Public Function Clone() As Object Implements ICloneable.Clone
      Return New FuelMixPercentList(Me)
    End Function

#End Region

  End Class

End Namespace
