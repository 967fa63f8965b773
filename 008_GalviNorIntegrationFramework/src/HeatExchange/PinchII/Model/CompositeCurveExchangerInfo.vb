Imports System.Collections.Generic
Namespace HeatExchange.PinchII.Model

    ''' <summary>
    ''' V2.0 : New class that contains Exchanger info
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure CompositeCurveExchangerInfo
        Implements INameAndID

        ''' <summary>
        ''' Exchanger's id.
        ''' </summary>
        Public Property GUID As Guid Implements INameAndID.GUID

        ''' <summary>
        ''' Exchanger's Name
        ''' </summary>
        Public Property Name() As String Implements INameAndID.Name

        ''' <summary>
        ''' Information on the cold stream
        ''' </summary>
        Public Property ColdStreamInfo As String

        ''' <summary>
        ''' Information on the hot stream
        ''' </summary>
        Public Property HotStreamInfo As String

        ''' <summary>
        ''' Information on the duty
        ''' </summary>
        Public Property Duty As String


        ''' <summary>
        ''' Creates a new class given a unique ID and a string
        ''' </summary>
        ''' <param name="id"></param>
        ''' <param name="name"></param>
        ''' <remarks></remarks>
        Public Sub New(ByVal id As Guid, ByVal name As String)
            Me.GUID = id
            Me.Name = name
        End Sub

        ''' <summary>
        ''' Creates a new class given an object with a unique ID and a name
        ''' </summary>
        ''' <param name="value"></param>
        ''' <remarks></remarks>
        Public Sub New(ByVal value As INameAndID)
            ' value must not be Nothing. Only the two interface members are copied.
            Me.GUID = value.GUID
            Me.Name = value.Name
        End Sub

        ''' <summary>
        ''' Gets the Name
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function ToString() As String
            ' A default value has no Name set, so this returns Nothing.
            Return Me.Name
        End Function

        ''' <summary>
        ''' Builds curve labels from diagnoses. A Nothing list gives an empty list, not Nothing.
        ''' </summary>
        Public Shared Function ExchangerDiagnosisListToCurveExchangerList(ByVal list As IEnumerable(Of ExchangerDiagnosis)) As List(Of CompositeCurveExchangerInfo)

            ExchangerDiagnosisListToCurveExchangerList = New List(Of CompositeCurveExchangerInfo)
            If list Is Nothing Then Return ExchangerDiagnosisListToCurveExchangerList

            ' Each diagnosis is read only through INameAndID, so only GUID and Name carry over.
            ' ColdStreamInfo, HotStreamInfo and Duty stay Nothing on every entry.
            For Each ex As INameAndID In list
                ExchangerDiagnosisListToCurveExchangerList.Add(New CompositeCurveExchangerInfo(ex))
            Next


        End Function
    End Structure
End Namespace
