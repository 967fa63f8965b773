' Defines the abstract base for compression equipment, which makes each subclass report whether
' its inputs are valid, and a mixed equipment list that hands out typed views of its contents.
' Each view property scans the whole list on every read and returns a new typed collection holding
' the same item references, so adding to a view does not change this list. Hashing combines the
' inner list's hash with the hashes of the recognised item types.
Imports System.Linq
Imports GalviNor.Integration.Framework.BaseFramework

Namespace Compression

    <Serializable>
    Public MustInherit Class CompressionEquipment : Inherits BaseEquipment

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(Equipment As CompressionEquipment)
            MyBase.New(Equipment)
        End Sub

        ''' <summary>
        ''' Determines whether the BaseEquipment is ready to provide output from valid inputs..
        ''' </summary>
        ''' <returns>True if the BaseEquipment is ready to provide output from valid inputs, otherwise false.</returns>
        Public MustOverride Overloads Function AreInputValid() As Boolean
    End Class

    <Serializable>
    Public Class CompressionEquipments : Inherits BaseEquipmentList

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Declared without As, so the property type is Object and callers get late-bound access;
        ''' the collection is rebuilt on each read.
        ''' </summary>
        Public ReadOnly Property GetCompressors
            Get
                Dim objCompressors As New Compressors
                For Each Equipment As BaseEquipment In Me
                    If TypeOf Equipment Is Compressor Then
                        objCompressors.Add(Equipment)
                    End If
                Next
                Return objCompressors
            End Get
        End Property

        ''' <summary>
        ''' Same pattern as GetCompressors: a new CentralizedAftercoolers collection filled on every
        ''' read with the matching items of this list.
        ''' </summary>
        Public ReadOnly Property GetCentralizedAftercoolers
            Get
                Dim objCentralizedAftercoolers As New CentralizedAftercoolers
                For Each Equipment As BaseEquipment In Me
                    If TypeOf Equipment Is CentralizedAftercooler Then
                        objCentralizedAftercoolers.Add(Equipment)
                    End If
                Next
                Return objCentralizedAftercoolers
            End Get
        End Property

        Public ReadOnly Property GetCoolingSystems
            Get
                Dim objCoolingSystems As New CoolingSystems
                For Each Equipment As BaseEquipment In Me
                    If TypeOf Equipment Is CoolingSystem Then
                        objCoolingSystems.Add(Equipment)
                    End If
                Next
                Return objCoolingSystems
            End Get
        End Property

#Region "Overrides"

        Public Overrides Function GetHashCode() As Integer
            Dim hash As Integer
            hash = MyBase.marrList.GetHashCode

            For Each objEquipment As BaseEquipment In MyBase.marrList
                If objEquipment Is Nothing Then Continue For
                ' Select Case True runs the first matching TypeOf branch, Nothing items having
                ' been skipped above; items of any other type add nothing to the hash. GetHashCode
                ' is overridable, so each DirectCast call still reaches the item's own override.
                Select Case True
                    Case TypeOf objEquipment Is Compressor
                        hash = hash Xor DirectCast(objEquipment, Compressor).GetHashCode
                    Case TypeOf objEquipment Is CoolingSystem
                        hash = hash Xor DirectCast(objEquipment, CoolingSystem).GetHashCode
                    Case TypeOf objEquipment Is CentralizedAftercooler
                        hash = hash Xor DirectCast(objEquipment, CentralizedAftercooler).GetHashCode
                    Case TypeOf objEquipment Is CompressorStage
                        hash = hash Xor DirectCast(objEquipment, CompressorStage).GetHashCode
                End Select
            Next
            Return hash
        End Function

#End Region

    End Class

End Namespace
