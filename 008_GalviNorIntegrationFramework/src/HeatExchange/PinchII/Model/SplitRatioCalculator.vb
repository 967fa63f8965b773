' Keeps the relative split ratios of the branches leaving a split connector summing to 100 by
' deriving one chosen branch's ratio from the others. Initialization collects the streams leaving
' the connector, picks the earliest-created one as the calculated branch, zeroes invalid ratios on
' the rest and subscribes to each branch's PropertyChanged. When a RelativeSplitRatio changes, the
' handler resets bad values on non-calculated branches to 0 and then recalculates. The flags
' _IsCalculating and _IsModifyingRatio stop the writes these steps make to the branches from
' re-entering the same work.
Imports GalviNor.Util
Imports System.ComponentModel
Namespace HeatExchange.PinchII.Model
    ''' <summary>
    ''' Represents the Calculator Model for a SplitRatioConnector
    ''' </summary>
    Public Class SplitRatioCalculator
        Inherits NetworkUnknownCalculator
#Region "Constructor"

        ''' <summary>
        ''' Starts with an empty branch list and Guid.Empty as the calculated branch, so
        ''' AddEventHandlers attaches nothing here.
        ''' </summary>
        Protected Sub New()
            _Branches = New List(Of Stream)
            _CalculatedBranchId = Guid.Empty
            AddEventHandlers()
        End Sub

        ''' <summary>
        ''' Constructor.
        ''' </summary>
        ''' <param name="network"></param>
        ''' <param name="splitConnectorId"></param>
        ''' <remarks></remarks>
        Public Sub New(ByVal network As ANetwork, ByVal splitConnectorId As Guid)
            Me.Network = network
            Me._SplitConnectorId = splitConnectorId
            ' If network is Nothing, InitializeProperties exits at once and Branches stays
            ' Nothing; the handler methods check for that.
            InitializeProperties()
        End Sub

        ''' <summary>
        ''' Copy constructor
        ''' </summary>
        ''' <param name="copy"></param>
        ''' <remarks></remarks>
        Private Sub New(ByVal copy As SplitRatioCalculator)
            ' The clone copies only the two ids: Network is not assigned and Branches stays empty,
            ' so CalculateUnknowns on the clone exits until a network is set.
            Me.New()
            Me._SplitConnectorId = copy.SplitConnectorId
            Me._CalculatedBranchId = copy.CalculatedBranchId
            AddEventHandlers()
        End Sub

#End Region
#Region "Attributes"

        Private _IsCalculating As Boolean = False
        Private _IsModifyingRatio As Boolean = False
        Private Const PROPERTY_CALCULATED_BRANCH_ID As String = "CalculatedBranchId"
        Private Const PROPERTY_SPLIT_CONNECTOR_ID As String = "SplitConnectorId"
        Public Shadows Unknowns As Unknowns = Nothing
        Private _Branches As List(Of Stream)
        Private _CalculatedBranchId As Guid

        Public ReadOnly Property Branches As List(Of Stream)
            Get
                Return _Branches
            End Get
        End Property
        Public Property CalculatedBranchId As Guid
            Get
                Return _CalculatedBranchId
            End Get
            Set(value As Guid)
                ' PropertyChanged is raised only when the value actually changes.
                If (value <> _CalculatedBranchId) Then
                    _CalculatedBranchId = value
                    NotifyPropertyChanged(PROPERTY_CALCULATED_BRANCH_ID)
                End If
            End Set
        End Property
        Private _SplitConnectorId As Guid

        Public Property SplitConnectorId As Guid
            Get
                Return _SplitConnectorId
            End Get
            Set(value As Guid)
                If (value <> _SplitConnectorId) Then
                    _SplitConnectorId = value
                    NotifyPropertyChanged(PROPERTY_SPLIT_CONNECTOR_ID)
                End If
            End Set
        End Property
#End Region
        ''' <summary>
        ''' Adds the handlers.
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overrides Sub AddEventHandlers()
            ' Removing first keeps a stream from getting the handler twice when this is called
            ' again.
            RemoveEventHandlers()
            If (Me.Branches IsNot Nothing) Then
                For Each stream In Branches
                    AddHandler stream.PropertyChanged, AddressOf HandleUnknownsPropertyChanged
                Next
            End If
        End Sub

        Public Overrides Sub CalculateUnknowns()
            If Network Is Nothing Then
                Exit Sub
            End If
            If Network.IsLocked Then
                Exit Sub
            End If
            If _IsCalculating Then
                Exit Sub
            End If
            Try
                _IsCalculating = True
                ' The sum skips the calculated branch; one invalid ratio sets it to
                ' Decimal.MaxValue and stops, and that marker is passed on to the calculated
                ' branch below.
                Dim sumOfEachKnownBranches = 0D
                For Each branch In Me.Branches
                    If (branch.GUID = Me.CalculatedBranchId) Then
                        Continue For
                    End If
                    If (Not UtilModule.IsValidNumber(branch.RelativeSplitRatio)) Then
                        sumOfEachKnownBranches = Decimal.MaxValue
                        Exit For
                    End If
                    sumOfEachKnownBranches = sumOfEachKnownBranches + branch.RelativeSplitRatio
                Next
                Dim calculatedBranch As Stream = Nothing
                ' The calculated branch is looked up in the network by id, not in Branches; if it
                ' is not found, nothing is written.
                Network.NetworkItems.TryGetValue(Me.CalculatedBranchId, calculatedBranch)
                If calculatedBranch IsNot Nothing Then
                    If Not UtilModule.IsValidNumber(sumOfEachKnownBranches) Then
                        calculatedBranch.RelativeSplitRatio = Decimal.MaxValue
                    Else
                        ' Example: known branches at 30 and 45 give the calculated branch 25.
                        ' Nothing clamps the result, so 60 and 50 give -10.
                        calculatedBranch.RelativeSplitRatio = 100 - sumOfEachKnownBranches
                    End If
                End If
                _IsCalculating = False
            Catch ex As Exception
                ' Any exception is swallowed; clearing the flag keeps later calls from being
                ' blocked for good.
                _IsCalculating = False
            End Try
        End Sub

        Public Overrides Function Clone() As Object
            Return New SplitRatioCalculator(Me)
        End Function
        ''' <summary>
        ''' Return false if the relative split ratio of a branch is not between 0 and 100% or if a split ratio is not valid
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function AreSplitRatioValid() As Boolean
            ' The calculated branch is checked too, so a negative derived ratio such as -10 makes
            ' this return False.
            For Each branch In Me.Branches
                If Not GalviNor.Util.UtilModule.IsValidNumber(branch.RelativeSplitRatio) Then
                    Return False
                End If
                If (branch.RelativeSplitRatio > 100 Or branch.RelativeSplitRatio < 0) Then
                    Return False
                End If
            Next
            Return True
        End Function
        ''' <summary>
        ''' Return the sum of each branch no calculated except when a branch is not valid
        ''' </summary>
        ''' <returns>0 when a branch is not valid</returns>
        ''' <remarks></remarks>
        Private Function GetSumOfEachKnownBranches() As Decimal
            Dim result As Decimal = 0D
            For Each branch In Me.Branches
                ' Unlike the loop in CalculateUnknowns, the validity check comes before the skip,
                ' so an invalid calculated branch also gives 0. A result of 0 can mean all zero or
                ' something invalid.
                If Not UtilModule.IsValidNumber(branch.RelativeSplitRatio) Then
                    Return 0D
                End If
                If (branch.GUID = _CalculatedBranchId) Then
                    Continue For
                End If
                result = result + branch.RelativeSplitRatio
            Next
            Return result
        End Function
        ''' <summary>
        ''' Initializes the properties.
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overrides Sub InitializeProperties()
            If (Network Is Nothing) Then
                Exit Sub
            End If
            IsInitializingProperties = True
            _Branches = Network.FindStreamsByFromConnector(_SplitConnectorId)
            ' Ordering by CreationTime makes the earliest-created branch the calculated one,
            ' chosen again on every initialization.
            _Branches = _Branches.OrderBy(Function(b) b.CreationTime).ToList()
            If _Branches.Count > 0 Then
                CalculatedBranchId = _Branches(0).GUID
            End If
            For Each branch In Branches
                If (branch.GUID = CalculatedBranchId) Then
                    Continue For
                End If
                ' Non-calculated branches with invalid ratios get 0 for both relative and absolute
                ' ratio, so the sum of known branches can be computed.
                If Not UtilModule.IsValidNumber(branch.RelativeSplitRatio) Then
                    branch.RelativeSplitRatio = 0
                    branch.AbsoluteSplitRatio = 0
                End If
            Next
            AddEventHandlers()
            IsInitializingProperties = False
        End Sub

        Default Public Overrides ReadOnly Property Item(ByVal columnName As String) As String
            Get
                Return ""
            End Get
        End Property


        ''' <summary>
        ''' Remove Event Handlers
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overrides Sub RemoveEventHandlers()
            If (Me.Branches IsNot Nothing) Then
                For Each stream In Me.Branches
                    RemoveHandler stream.PropertyChanged, AddressOf HandleUnknownsPropertyChanged
                Next
            End If
        End Sub

        Protected Overrides Sub HandleUnknownsPropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
            ' Set while this handler resets a ratio, so the PropertyChanged raised by that reset
            ' is ignored.
            If _IsModifyingRatio Then
                Exit Sub
            End If
            MyBase.HandleUnknownsPropertyChanged(sender, e)

            Dim stream As Stream = TryCast(sender, Stream)

            If stream Is Nothing Then
                Exit Sub
            End If
            If e.PropertyName = "RelativeSplitRatio" Then
                _IsModifyingRatio = True
                Dim sumOfBranch As Decimal = GetSumOfEachKnownBranches()
                ' Only non-calculated branches are reset to 0: when out of 0 to 100, when invalid,
                ' or when the known branches would sum past 100. Example: another branch at 70 and
                ' this one edited to 40 gives 110, so this one becomes 0 and the calculated branch
                ' 30.
                If (stream.RelativeSplitRatio > 100 OrElse stream.RelativeSplitRatio < 0) AndAlso
                   stream.GUID <> Me.CalculatedBranchId Then
                    stream.RelativeSplitRatio = 0
                ElseIf (Not UtilModule.IsValidNumber(stream.RelativeSplitRatio) AndAlso
                   stream.GUID <> Me.CalculatedBranchId) Then
                    stream.RelativeSplitRatio = 0
                ElseIf GetSumOfEachKnownBranches() > 100 AndAlso
                   stream.GUID <> Me.CalculatedBranchId Then
                    stream.RelativeSplitRatio = 0
                End If
                _IsModifyingRatio = False
                ' Runs after the flag is cleared; if the write to the calculated branch raises
                ' PropertyChanged, this handler runs again, skips the resets for that branch and
                ' is stopped from recalculating by _IsCalculating.
                CalculateUnknowns()
            End If
        End Sub
        Protected Overrides Sub Dispose(disposing As Boolean)
            MyBase.Dispose(disposing)
            ' Emptying the list after the base disposal leaves this calculator holding no branch
            ' streams.
            _Branches.Clear()
        End Sub
    End Class
End Namespace
