' Keeps heat recovery streams in an equipment list, adding only a type check to equality so that
' lists of other types never compare equal, with construction left to the base list.
Option Infer Off

Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util
Imports System.Xml.Serialization


Namespace HeatExchange.Stream

    <Serializable()> _
    <System.Runtime.InteropServices.ComVisible(False)> _
    Public Class HeatRecoveryStreams : Inherits Framework.BaseFramework.EquipmentList(Of HeatRecoveryStream)

#Region " Constructor "
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' How entries of other are carried over is decided entirely by the base constructor.
        ''' </summary>
        Public Sub New(ByVal other As HeatRecoveryStreams)
            MyBase.New(other)
        End Sub
#End Region

#Region " Methods "
        Public Overrides Function Equals(other As Object) As Boolean

            ' Nothing fails this check too, so the base comparison only sees this type or its
            ' subclasses.
            If Not TypeOf other Is HeatRecoveryStreams Then Return False

            Return MyBase.Equals(other)

        End Function
        Public Overrides Function GetHashCode() As Integer

            ' The hash comes only from the base list.
            Return MyBase.GetHashCode()

        End Function
#End Region

    End Class

End Namespace
