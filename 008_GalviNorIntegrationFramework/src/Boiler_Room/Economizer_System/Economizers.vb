Imports GalviNor.Util
Imports GalviNor.Units
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.LanguageResources

Namespace Boiler_Room.Economizer_System
''' <summary>
''' Collection of <see cref="GalviNor.Integration.Framework.Boiler_Room.Economizer_System.Economizer"/> objects.
''' </summary>
<Serializable(), CLSCompliant(True)>
Public Class Economizers : Inherits EquipmentList(Of Economizer)

    ''' <summary>
    ''' Creates a new instance of the <see cref="Economizers"/>.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Copy constructor.
    ''' </summary>
    ''' <param name="Economizers">The object to be copied.</param>
    ''' <param name="CopyReferences">Flag to copy or not the Areas.</param>
    Public Sub New(ByVal Economizers As Economizers, Optional ByVal CopyReferences As Boolean = True)
        Me.New()

        If Not Economizers Is Nothing Then
            For Each Obj In Economizers
                If Not Obj Is Nothing Then
                    Me.Add(Obj.Clone())
                Else
                    ' Nothing entries are kept, so the copy has the same count and positions as
                    ' the source.
                    Me.Add(Nothing)
                End If
            Next
        End If
    End Sub


    ''' <summary>
    ''' Resets all items' flag for recursive name search.
    ''' </summary>
    Private Sub ResetRecursiveFlag()
        For Each Obj As Economizer In marrList
            If Not Obj Is Nothing Then
                Obj.RecursiveFlag = False 'Resets flag
            End If
        Next
    End Sub

    ''' <summary>
    ''' Searches recursively for all <see cref="Economizer"/>s that use <paramref name="Name"/> as direct reference.
    ''' </summary>
    ''' <param name="Name">The name of the <see cref="Economizer"/> to look for references.</param>
    ''' <returns>List of names that reference the <see cref="Economizer"/> <paramref name="Name"/>.</returns>
    Private Function WhoLinksToThisEconomizer(ByVal Name As String) As List(Of String)
        Dim listNames As New List(Of String) 'List of returned names
        Dim listSearch As New List(Of String) 'List of names to search for

        ' RecursiveFlag marks a unit as visited, so a loop of references cannot recurse forever.
        ' This method never clears the flag. Callers must run ResetRecursiveFlag before each
        ' top-level search, or units seen in an earlier search are skipped.
        For Each Obj As Economizer In marrList
            If Not Obj Is Nothing Then
                If ((Obj.EconomizerName.Equals(Name)) And Not (Obj.RecursiveFlag)) Then
                    'One referencing this one
                    listSearch.Add(Obj.Name) 'Add to search list
                    listNames.Add(Obj.Name) 'Add name to returned list
                    Obj.RecursiveFlag = True 'Mark as visited
                End If
            End If
        Next

        'Recursive call
        For Each strName In listSearch
            ' The search goes depth first, and each name is returned at most once per search
            ' because it is flagged before it is listed. For example, if C refers to B and B
            ' refers to A, a search for A returns B, then C.
            listNames.AddRange(WhoLinksToThisEconomizer(strName))
        Next

        Return listNames
    End Function

    ''' <summary>
    ''' Enumerates all <see cref="Economizer"/>s and links with an <see cref="Economizer"/> system.
    ''' </summary>
    ''' <param name="EconomizerName">Name of the <see cref="Economizer"/> to look for.</param>
    ''' <returns>List of names of things that link to the <see cref="Economizer"/> class.</returns>
    Private Function EconomizerNameEnumerate(ByVal EconomizerName As String) As List(Of String)
        Dim listNames As New List(Of String)

        For Each Obj In marrList
            If Not Obj Is Nothing Then
                ' Each item is cast only to the type its EquipmentType reports, so a boiler is
                ' never cast to Economizer.
                If (Obj.EquipmentType = BaseEquipmentType.BOILER) Then
                    Dim objBoiler As Boiler_System.Boiler = CType(Obj, Boiler_System.Boiler)
                    If objBoiler.EconomizerName.Equals(EconomizerName) Then
                        listNames.Add(Obj.Name)
                    End If
                ElseIf (Obj.EquipmentType = BaseEquipmentType.ECONOMIZER) Then
                    Dim objEco As Economizer = CType(Obj, Economizer)
                    If objEco.EconomizerName.Equals(EconomizerName) Then
                        listNames.Add(Obj.Name)
                    End If
                End If
            End If
        Next

        Return listNames
    End Function

    ''' <summary>
    ''' Enumerates all items of the collection that do not have an <see cref="Economizer"/> equipment assigned to it, and matches the name.
    ''' </summary>
    ''' <param name="EconomizerName">The name of the <see cref="Economizer"/> to be listed.</param>
    ''' <returns>List of names.</returns>
    Private Function NoEconomizerNameEnumerate(ByVal EconomizerName As String) As List(Of String)
        Dim listNames As New List(Of String)

        For Each Obj In marrList
            If Not Obj Is Nothing Then
                If (Obj.EquipmentType = BaseEquipmentType.BOILER) Then
                    Dim objBoiler As Boiler_System.Boiler = CType(Obj, Boiler_System.Boiler)
                    If ((objBoiler.EconomizerName.Equals(EconomizerName)) Or (IsNullOrEmptyString(objBoiler.EconomizerName))) Then
                        listNames.Add(Obj.Name)
                    End If
                ElseIf (Obj.EquipmentType = BaseEquipmentType.ECONOMIZER) Then
                    Dim objEco As Economizer = CType(Obj, Economizer)
                    ' An economizer is offered if it is not the unit being edited, and it is
                    ' either unassigned or already points to that unit.
                    If ((Not objEco.Name.Equals(EconomizerName)) And ((IsNullOrEmptyString(objEco.EconomizerName)) Or (objEco.EconomizerName = EconomizerName))) Then
                        listNames.Add(Obj.Name)
                    End If
                End If
            End If
        Next

        Return listNames
    End Function

    ''' <summary>
    ''' Generates a List of <see cref="Economizer"/>s that link to <paramref name="Name"/>.
    ''' </summary>
    ''' <param name="Name">The name of the item.</param>
    ''' <returns>The list of names of items that link to <paramref name="Name"/> recursively.</returns>
    ''' <remarks>This includes recursion and should list all. Otherwise, it does not make sense to eliminate a single line and render the model invalid.</remarks>
    Public Function GenerateExclusionList(ByVal Name As String) As List(Of String)
        Dim listNames As New List(Of String)
        Dim listTemps As New List(Of String)

        For Each Obj As Economizer In marrList
            If Not Obj Is Nothing Then
                ' The reset sits inside the loop because every unit starts its own search, and
                ' flags left over from the previous unit would hide links.
                ResetRecursiveFlag()

                'Search if anything links to it
                listTemps = WhoLinksToThisEconomizer(Obj.Name)
                ' A unit is excluded when Name reaches it through any chain of references. With A
                ' referring to B and B referring to C, Name "A" excludes both B and C.
                If listTemps.Contains(Name) Then
                    'Exclude
                    listNames.Add(Obj.Name)
                End If
            End If
        Next

        Return listNames
    End Function

    ''' <summary>
    ''' Generates a list of <see cref="Economizer"/> names that are linked to the <see cref="Economizer"/> called EconomizerName.
    ''' </summary>
    ''' <param name="strNoms">List to add the names to.</param>
    ''' <param name="EconomizerName">The name of the <see cref="Economizer"/> to filter with.</param>
    ''' <returns>List of names linked to the <see cref="Economizer"/> called EconomizerName.</returns>
    Public Function SelectedEconomizerList(ByVal strNoms As List(Of String), ByVal EconomizerName As String) As List(Of String)
        If (strNoms Is Nothing) Then
            strNoms = New List(Of String)
        End If

        For Each objValve As Economizer In marrList
            If Not objValve Is Nothing Then
                If (objValve.EconomizerName.Equals(EconomizerName)) Then
                    strNoms.Add(objValve.Name)
                End If
            End If
        Next

        Return strNoms
    End Function

    ''' <summary>
    ''' Top level function to enumerate the <see cref="Economizer"/> names.
    ''' </summary>
    ''' <param name="Name">The name of the <see cref="Economizer"/> to look for references.</param>
    ''' <returns>List of the names of all compatible equipment types.</returns>
    ''' <remarks>Defaults to <see cref="enumNameFilterType.NoEconomizer"/> filtering.</remarks>
    Public Overloads Function NameList(ByVal Name As String) As IList(Of String)
        ' The name is passed along so that the unit being edited does not appear in its own
        ' selection list.
        Return NameList(enumNameFilterType.NoEconomizer, Name)
    End Function

    'Terminator function
    ''' <summary>
    ''' Terminator function. It enumerates the name according to <paramref name="NameFilter"/>.
    ''' </summary>
    ''' <param name="NameFilter">Type of filtering for names to consider.</param>
    ''' <returns>List of names that are filtered according to the provided type.</returns>
    Public Overloads Function NameList(ByVal NameFilter As enumNameFilterType) As IList(Of String)
        ' An empty name means no unit is being edited, so nothing is excluded as "self".
        Return NameList(NameFilter, "")
    End Function
    Public Overloads Function NameList(ByVal NameFilter As enumNameFilterType, ByVal Name As String) As List(Of String)
        Select Case NameFilter
            Case enumNameFilterType.EconomizerName
                Return EconomizerNameEnumerate(Name)
            Case enumNameFilterType.NoEconomizer
                Return NoEconomizerNameEnumerate(Name)
            Case Else
                Return NameList()
        End Select
    End Function

    ''' <summary>
    ''' Returns a unique hash code for this instance.
    ''' </summary>
    ''' <returns>A 32-bit signed integer hash code.</returns>
    Public Overrides Function GetHashCode() As Integer

        Dim Ret As Integer = marrList.GetHashCode()

        ' XOR makes the result independent of item order. Two items with equal hashes cancel each
        ' other: items with hashes 6, 3 and 6 contribute the same as one item with hash 3. Nothing
        ' entries contribute nothing.
        For Each Obj As Economizer In marrList
            If Not Obj Is Nothing Then
                Ret = Ret Xor Obj.GetHashCode()
            End If
        Next

        Return Ret
    End Function

    ''' <summary>
    ''' Handles changes to renaming <see cref="Economizer"/>.
    ''' </summary>
    ''' <param name="OldName">Original name.</param>
    ''' <param name="NewName">The renamed item.</param>
    Public Sub ReferenceRenamed(ByVal OldName As String, ByVal NewName As String)
        For Each Obj As Economizer In marrList
            If Not Obj Is Nothing Then
                If (Obj.EconomizerName = OldName) Then
                    Obj.EconomizerName = NewName
                End If
                ' The two fields are checked separately, so a unit whose EconomizerName and
                ' StreamName both hold OldName has both updated.
                If (Obj.StreamName = OldName) Then
                    Obj.StreamName = NewName
                End If
            End If
        Next
    End Sub

End Class


''' <summary>
''' A Direct Contact <see cref="Economizer"/>.
''' </summary>
Public Class DirectEconomizer : Inherits Economizer : Implements IDirectEconomizer

#Region " Private Variables "
    Private Const STR_APPROACH_BETWEEN As Integer = 1619
    Private Const STR_APPROACH_INVALID As Integer = 1620
    Private Const STR_EXCHANGER_DELTAT_BETWEEN As Integer = 1621
    Private Const STR_EXCHANGER_DELTAT_INVALID As Integer = 1622
#End Region

#Region " Properties "
    ''' <summary>
    ''' Approach temperature.
    ''' </summary>
    Protected mobjApproachTemperature As Temperature = New Temperature(10, Temperature.Unit.Celsius)

    ''' <summary>
    ''' Approach temperature.
    ''' </summary>
    Public Property ApproachTemperature() As Temperature Implements IDirectEconomizer.ApproachTemperature
        Get
            Return mobjApproachTemperature
        End Get
        Set(value As Temperature)
            mobjApproachTemperature = value
        End Set
    End Property

    ''' <summary>
    ''' Delta temperature of the direct contact <see cref="Economizer"/>.
    ''' </summary>
    Protected mobjDeltaExchanger As DeltaTemperature = New DeltaTemperature(5, DeltaTemperature.Unit.Celsius)

    ''' <summary>
    ''' Delta temperature of the direct contact <see cref="Economizer"/>.
    ''' </summary>
    Public Property DeltaExchanger() As DeltaTemperature Implements IDirectEconomizer.DeltaExchanger
        Get
            Return mobjDeltaExchanger
        End Get
        Set(value As DeltaTemperature)
            mobjDeltaExchanger = value
        End Set
    End Property

    ''' <summary>
    ''' Flag to indicate that a heat exchanger loop has been specified.
    ''' </summary>
    Protected mboolHasLoop As Boolean = False

    ''' <summary>
    ''' Flag to indicate that a heat exchanger loop has been specified.
    ''' </summary>
    Public Property HasLoop() As Boolean Implements IDirectEconomizer.HasLoop
        Get
            Return mboolHasLoop
        End Get
        Set(value As Boolean)
            mboolHasLoop = value
        End Set
    End Property

#End Region

#Region " Constructors "
    ''' <summary>
    ''' Creates a new instance of the <see cref="DirectEconomizer"/>.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ' This is set after MyBase.New, so it overrides whatever type the base constructor
        ' assigned.
        menumEconomizerType = enumEconomizerType.DirectContact
    End Sub

    ''' <summary>
    ''' Creates a new instance of the <see cref="DirectEconomizer"/>.
    ''' </summary>
    Public Sub New(ByVal Name As String)
        MyBase.New(Name)
        menumEconomizerType = enumEconomizerType.DirectContact
    End Sub


    ''' <summary>
    ''' Clone constructor from a <see cref="DirectEconomizer"/>.
    ''' </summary>
    ''' <param name="Economizer">Direct Contact <see cref="Economizer"/> to be cloned.</param>
    ''' <param name="CopyReferences">Flag to copy or not the Area references.</param>
    Public Sub New(ByVal Economizer As IEconomizer, Optional ByVal CopyReferences As Boolean = True)
        MyBase.New(Economizer, CopyReferences)
        menumEconomizerType = enumEconomizerType.DirectContact

        ' The direct-contact fields are copied only from a DirectEconomizer. Any other source
        ' keeps the defaults of 10 Celsius approach, 5 Celsius delta and no loop.
        If (TypeOf Economizer Is DirectEconomizer) Then
            'Direct
            Dim objDirect As IDirectEconomizer = CType(Economizer, IDirectEconomizer)
            ' New Temperature and DeltaTemperature instances are built here, so the clone does not
            ' hold the source's objects.
            mobjApproachTemperature = New Temperature(objDirect.ApproachTemperature)
            mobjDeltaExchanger = New DeltaTemperature(objDirect.DeltaExchanger)
            mboolHasLoop = objDirect.HasLoop
        End If

    End Sub

    ''' <summary>
    ''' Clone constructor from a <see cref="IDirectEconomizer"/>.
    ''' </summary>
    ''' <param name="DirectEconomizer">Direct Contact <see cref="Economizer"/> to be cloned.</param>
    ''' <param name="CopyReferences">Flag to copy or not the Area references.</param>
    Private Sub New(ByVal DirectEconomizer As IDirectEconomizer, Optional ByVal CopyReferences As Boolean = True)
        MyBase.New(DirectEconomizer, CopyReferences)
        menumEconomizerType = enumEconomizerType.DirectContact
        mobjApproachTemperature = New Temperature(DirectEconomizer.ApproachTemperature)
        mobjDeltaExchanger = New DeltaTemperature(DirectEconomizer.DeltaExchanger)
        mboolHasLoop = DirectEconomizer.HasLoop
    End Sub

#End Region

    ''' <summary>
    ''' Validates the <see cref="BaseEquipment"/> and returns a <see cref="Stack(Of ValidationItem)"/> with validation errors and warnings.
    ''' </summary>
    ''' <returns>Stack of validation items with errors and warnings.</returns>
    Public Overrides Function ValidateEquipment(ByVal NameSuffix As String, Optional ByVal ErrorStack As Stack(Of ValidationItem) = Nothing) As Stack(Of ValidationItem)
        If (ErrorStack Is Nothing) Then
            ErrorStack = New Stack(Of ValidationItem)
        End If

        'Check on values
        'Approach temperature
        Dim objMinimumTemp As AMeasure = New Temperature(0, Temperature.Unit.Celsius)
        Dim objSymbol As AUnit 'Unit to try to extract
        If (UnitUtil.IsValidNumber(mobjApproachTemperature)) Then
            ' The range check runs only on a valid number. Zero is rejected as well, so the
            ' approach must be strictly above 0 Celsius.
            If (mobjApproachTemperature <= objMinimumTemp) Then
                objSymbol = UnitUtil.SymbolToUnit(mobjApproachTemperature.CurrentUnitSymbol, Temperature.Unit.BaseUnit)
                ' If the stored symbol is not recognized, the message falls back to the base unit
                ' instead of failing.
                If (objSymbol Is Nothing) Then
                    objSymbol = Temperature.Unit.BaseUnit
                End If
                ' The limit is shown in the user's unit with no decimals. For an approach entered
                ' in Fahrenheit, 0 Celsius appears as 32.
                ErrorStack.Push(New ValidationItem(Name & NameSuffix, ResourcesUtil.GetString(STR_APPROACH_BETWEEN, UtilModule.FormatNumber(objMinimumTemp.Value(objSymbol), 0), objSymbol.Symbol), enumSeverity.Errors, 13, BaseEquipmentType.NONE))
                ' This method only ever sets IsValid to False, so an earlier False is never
                ' cleared here.
                Me.IsValid = False
            End If
        Else
            ErrorStack.Push(New ValidationItem(Name & NameSuffix, ResourcesUtil.GetString(STR_APPROACH_INVALID), enumSeverity.Errors, 13, BaseEquipmentType.NONE))
            Me.IsValid = False
        End If
        'Exchanger Delta temperature
        objMinimumTemp = New DeltaTemperature(0, DeltaTemperature.Unit.Celsius)
        If (UnitUtil.IsValidNumber(mobjDeltaExchanger)) Then
            ' A delta has no offset, so the 0 limit prints as 0 in any unit.
            If (mobjDeltaExchanger <= objMinimumTemp) Then
                objSymbol = UnitUtil.SymbolToUnit(mobjDeltaExchanger.CurrentUnitSymbol, DeltaTemperature.Unit.BaseUnit)
                If (objSymbol Is Nothing) Then
                    objSymbol = DeltaTemperature.Unit.BaseUnit
                End If
                ErrorStack.Push(New ValidationItem(Name & NameSuffix, ResourcesUtil.GetString(STR_EXCHANGER_DELTAT_BETWEEN, UtilModule.FormatNumber(objMinimumTemp.Value(objSymbol), 0), objSymbol.Symbol), enumSeverity.Errors, 14, BaseEquipmentType.NONE))
                Me.IsValid = False
            End If
        Else
            ErrorStack.Push(New ValidationItem(Name & NameSuffix, ResourcesUtil.GetString(STR_EXCHANGER_DELTAT_INVALID), enumSeverity.Errors, 14, BaseEquipmentType.NONE))
            Me.IsValid = False
        End If

        ' This class pushes its own items before the base validation runs, so items from the base
        ' class end up nearer the top of the stack.
        Return MyBase.ValidateEquipment(NameSuffix, ErrorStack)
    End Function

    ''' <summary>
    ''' Resets the <see cref="DeltaExchanger"> to (5 Celsius)</see>.
    ''' </summary>
    Public Sub ResetExchangerDeltaTemperature() Implements IDirectEconomizer.ResetExchangerDeltaTemperature
        ' This matches the field's initial value of 5 Celsius.
        mobjDeltaExchanger = New DeltaTemperature(5, DeltaTemperature.Unit.Celsius)
    End Sub

    ''' <summary>
    ''' Returns the localized name of an economizer type.
    ''' </summary>
    ''' <returns>Returns the name of the related <see cref="enumEconomizerType">Economizer's type</see>.</returns>
    Public Shared Function EconomizerTypeToString(ByVal EconomizerType As enumEconomizerType) As String
        Select Case EconomizerType
            Case enumEconomizerType.DirectContact
                Return ResourcesUtil.GetString(1617)
            Case enumEconomizerType.IndirectContact
                Return ResourcesUtil.GetString(1618)
            Case Else
                Return ""
        End Select
    End Function


    ''' <summary>
    ''' Returns the equipment's specific type hash code as an enumeration.
    ''' </summary>
    ''' <returns>Returns the related <see cref="enumEconomizerType">Economizer's type</see>.</returns>
    Public Shared Function ParseEconomizerType(ByVal EconomizerType As String) As enumEconomizerType
        ' Input is matched against the localized names, so it only matches text in the current
        ' language. Any unmatched text, including text saved under another language, becomes
        ' DirectContact.
        Select Case EconomizerType
            Case EconomizerTypeToString(enumEconomizerType.DirectContact)
                Return enumEconomizerType.DirectContact
            Case EconomizerTypeToString(enumEconomizerType.IndirectContact)
                Return enumEconomizerType.IndirectContact

            Case Else
                Return enumEconomizerType.DirectContact
        End Select
    End Function


    ''' <summary>
    ''' Determines whether objects are equal.
    ''' </summary>
    ''' <param name="other">The object to test.</param>
    ''' <returns>Flag to indicate whether them are equal (True) or not (False).</returns>
    Public Overrides Function Equals(ByVal other As Object) As Boolean
        'Attempts a cast to Direct
        Dim objOther As IDirectEconomizer = Nothing
        ' Any IDirectEconomizer can compare equal, not only a DirectEconomizer. The base
        ' comparison runs last, after the cheaper direct-contact fields.
        If (TypeOf (other) Is IDirectEconomizer) Then
            objOther = CType(other, IDirectEconomizer)
        End If
        If (objOther Is Nothing) Then
            'Cast failed
            Return False
        End If

        'Approach temperature
        If Not (mobjApproachTemperature.Equals(objOther.ApproachTemperature)) Then
            Return False
        End If

        'Delta Exchanger
        If Not (mobjDeltaExchanger.Equals(objOther.DeltaExchanger)) Then
            Return False
        End If

        'HasLoop
        If Not (mboolHasLoop.Equals(objOther.HasLoop)) Then
            Return False
        End If

        Return MyBase.Equals(other)
    End Function

    ''' <summary>
    ''' Creates a duplicate of the <see cref="Economizer"/>.
    ''' </summary>
    ''' <returns>A cloned instance of the Economizer.</returns>
    Public Overrides Function Clone() As Object
        Return New DirectEconomizer(Me)
    End Function
End Class

End Namespace
