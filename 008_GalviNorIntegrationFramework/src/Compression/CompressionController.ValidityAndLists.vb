' Checks and lists the links between cooling systems, centralized aftercoolers and compressor
' cooling stages in the compressed-air model, for either the base or the proposed case. Most
' methods pick mobjModelBase or mobjModelProposed from a Boolean flag, look equipment up by name
' in that model, and compare cooling types or linked names. Several validity checks first
' recalculate a cooling system through Room.CalculateEquipment and store the result back on that
' cooling system, so calling them also refreshes its CoolingSystemResults. The list builders
' return names that are either free or already linked to the given equipment, so the same link can
' be chosen again.
Imports GalviNor.Integration.Framework.BaseFramework
Imports GalviNor.Integration.Framework.BaseFramework.Controller
Imports GalviNor.Integration.Framework.BaseFramework.Model
Imports GalviNor.Integration.Framework.BaseFramework.Equipment
Imports GalviNor.Integration.Framework.BaseFramework.Parser
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.Framework.BaseFramework.Stream
Imports GalviNor.Integration.Framework.HeatExchange.HeatExchanger.NTU
Imports GalviNor.Integration.Framework.HeatExchange.HeatRecovery
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Util

Namespace Compression
    Partial Public Class CompressionController
        Inherits AComplexUtilityController
        Implements Compression.ICompressionResultsBuilderToControllerTunnel


        ''' <summary>
        ''' This function verifies that the cooling type of the compressor's AFTERCOOLER stage matches the cooling type of the cooling system.
        ''' </summary>
        ''' <param name="CoolingSystem">Cooling system to verify.</param>
        ''' <param name="CompressorName">Name of the compressor on which the cooling system is applied on.</param>
        ''' <param name="IsProposed">Is the Compressed Air is in the Proposed or Base Case Model.</param>
        ''' <returns>True if valid cooling type for the Aftercooler stage of that compressor; otherwise false.</returns>
        Public Function IsAftercoolerCoolingTypeValid(ByVal CoolingSystem As CoolingSystem, ByVal CompressorName As String, ByVal IsProposed As Boolean) As Boolean
            ' The result comes from comparing the cooling system's freshly calculated type with
            ' the aftercooler stage's type. A cooling system of type None is accepted before the
            ' compressor is even looked up.
            Dim objModel As CompressionModel
            Dim objCompressor As Compressor = Nothing
            'Objs is nothing / is nothing, return False
            If CoolingSystem Is Nothing Then : Return False : End If
            'Find which "side"
            If Not IsProposed Then : objModel = CType(mobjModelBase, CompressionModel) : Else : objModel = CType(mobjModelProposed, CompressionModel) : End If
            ' Side effect: the passed cooling system keeps the recalculated results after this
            ' call, whatever the function returns.
            CoolingSystem.CoolingSystemResults = CType(objModel.Room.CalculateEquipment(CoolingSystem.Name, BaseEquipmentType.COOLINGSYSTEM), CoolingSystemResults)
            ' A None cooling type fits any stage, so it is valid even when CompressorName matches
            ' no compressor.
            If CoolingSystem.CoolingSystemResults.CoolingType = enumCoolingType.None Then : Return True : End If
            ' The name must resolve to a Compressor in this case's room; any other equipment type
            ' leaves objCompressor as Nothing and the check fails.
            Dim objEquip As BaseEquipment = objModel.Room.Equipments.Find(CompressorName)
            If TypeOf objEquip Is Compressor Then : objCompressor = CType(objEquip, Compressor) : End If
            'Body of function
            If objCompressor Is Nothing Then : Return False : End If
            ' A compressor with no stage keyed by AFTERCOOLER_INDEX cannot take an aftercooler
            ' cooling system, so the link is invalid.
            If Not objCompressor.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) Then : Return False : End If
            ' Example: stage type and system type both equal gives True; any other pair gives
            ' False, because None was already accepted above.
            If objCompressor.CompressorStage.Item(AFTERCOOLER_INDEX).CoolingType = CoolingSystem.CoolingSystemResults.CoolingType _
                Or CoolingSystem.CoolingSystemResults.CoolingType = enumCoolingType.None Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Same flow as IsAftercoolerCoolingTypeValid, but the target is a CentralizedAftercooler
        ''' and its own CoolingType is compared instead of a compressor stage's. It refreshes the
        ''' cooling system's results as a side effect.
        ''' </summary>
        Public Function IsCentralizedAftercoolerCoolingTypeValid(ByVal CoolingSystem As CoolingSystem, ByVal CentralizedAftercoolerName As String, ByVal IsProposed As Boolean) As Boolean
            Dim objModel As CompressionModel
            Dim objCompressor As CentralizedAftercooler = Nothing
            'Objs is nothing / is nothing, return False
            If CoolingSystem Is Nothing Then : Return False : End If
            'Find which "side"
            If Not IsProposed Then : objModel = CType(mobjModelBase, CompressionModel) : Else : objModel = CType(mobjModelProposed, CompressionModel) : End If
            ' The recalculated results are stored on the passed cooling system before any lookup
            ' can fail.
            CoolingSystem.CoolingSystemResults = CType(objModel.Room.CalculateEquipment(CoolingSystem.Name, BaseEquipmentType.COOLINGSYSTEM), CoolingSystemResults)
            ' None cooling type is valid for any target, even an unknown name.
            If CoolingSystem.CoolingSystemResults.CoolingType = enumCoolingType.None Then : Return True : End If
            Dim objEquip As BaseEquipment = objModel.Room.Equipments.Find(CentralizedAftercoolerName)
            If TypeOf objEquip Is CentralizedAftercooler Then : objCompressor = CType(objEquip, CentralizedAftercooler) : End If
            'Body of function
            If objCompressor Is Nothing Then : Return False : End If
            ' Only an exact type match remains valid here; names resolving to other equipment
            ' types were already rejected.
            If objCompressor.CoolingType = CoolingSystem.CoolingSystemResults.CoolingType _
                Or CoolingSystem.CoolingSystemResults.CoolingType = enumCoolingType.None Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Checks an existing centralized aftercooler from its own side, for a model the caller
        ''' gives: it finds the cooling system the aftercooler points to and requires an exact type
        ''' match. Unlike the name-based overload, a None cooling system is not accepted here unless
        ''' the aftercooler's type is also None.
        ''' </summary>
        Public Function IsCentralizedAftercoolerCoolingTypeValid(ByRef CentralizedAftercooler As CentralizedAftercooler, ByVal Model As CompressionModel) As Boolean
            'Objs is nothing / is nothing, return False
            If CentralizedAftercooler Is Nothing Then : Return False : End If
            If Model Is Nothing Then : Return False : End If
            ' With no cooling system name the aftercooler is unlinked, and that counts as valid
            ' (falls through to True).
            If Not IsNullOrEmptyString(CentralizedAftercooler.CoolingSystemName) Then
                Dim objCoolingSystem As CoolingSystem = Nothing
                Dim objEquip As BaseEquipment = Model.Room.Equipments.Find(CentralizedAftercooler.CoolingSystemName)
                ' A name that no longer resolves in the model, or resolves to something that is
                ' not a CoolingSystem, makes the link invalid.
                If objEquip Is Nothing Then : Return False : End If
                If TypeOf objEquip Is CoolingSystem Then : objCoolingSystem = CType(objEquip, CoolingSystem) : End If
                If objCoolingSystem Is Nothing Then : Return False : End If
                'Find which "side"
                objCoolingSystem.CoolingSystemResults = CType(Model.Room.CalculateEquipment(objCoolingSystem.Name, BaseEquipmentType.COOLINGSYSTEM), CoolingSystemResults)
                ' The linked system's results are recalculated and stored on it before this
                ' comparison, so the check uses current values.
                If Not objCoolingSystem.CoolingSystemResults.CoolingType = CentralizedAftercooler.CoolingType Then : Return False : End If
                Return True
            End If

            ' Reached only when no cooling system is linked.
            Return True
        End Function

        ''' <summary>
        ''' CompressorName here is a combined label holding both a compressor name and a stage
        ''' index; the model's ParseCompressorStageIndex and ParseCompressorName split it. The
        ''' labels built in GenerateAvailableCompressorsFor follow the pattern: name, bracket
        ''' resource text, index, then ")".
        ''' </summary>
        Public Function IsIntercoolerCoolingTypeValid(ByVal CoolingSystem As CoolingSystem, ByVal CompressorName As String, ByVal IsProposed As Boolean) As Boolean
            Dim objModel As CompressionModel
            Dim intStageLevel As Integer
            Dim objCompressor As Compressor = Nothing
            'Objs is nothing / is nothing, return False
            If CoolingSystem Is Nothing Then : Return False : End If
            'Find which "side"
            If Not IsProposed Then : objModel = CType(mobjModelBase, CompressionModel) : Else : objModel = CType(mobjModelProposed, CompressionModel) : End If
            CoolingSystem.CoolingSystemResults = CType(objModel.Room.CalculateEquipment(CoolingSystem.Name, BaseEquipmentType.COOLINGSYSTEM), CoolingSystemResults)

            ' The stage index parsed from the label chooses which stage's cooling type is compared
            ' with the cooling system's type.
            intStageLevel = objModel.ParseCompressorStageIndex(CompressorName)
            'Get Compressor Object
            Dim objEquip As BaseEquipment = objModel.Room.Equipments.Find(objModel.ParseCompressorName(CompressorName))
            If TypeOf objEquip Is Compressor Then : objCompressor = CType(objEquip, Compressor) : End If
            'Body of function
            If objCompressor Is Nothing Then : Return False : End If
            ' A parsed index that is not a key of the compressor's stages makes the link invalid.
            If Not objCompressor.CompressorStage.ContainsKey(intStageLevel) Then : Return False : End If
            If objCompressor.CompressorStage.Item(intStageLevel).CoolingType = CoolingSystem.CoolingSystemResults.CoolingType _
                Or CoolingSystem.CoolingSystemResults.CoolingType = enumCoolingType.None Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Checks a proposed new cooling type for one stage against the cooling system already
        ''' linked to that stage. It is the reverse of the overload above: here the stage's type is
        ''' changing, not the link. Missing inputs are treated as valid, not invalid.
        ''' </summary>
        Public Function IsIntercoolerCoolingTypeValid(ByVal Compressor As Compressor, ByVal StageIndex As Integer, ByVal NewCoolingType As String, ByVal IsProposed As Boolean) As Boolean
            ' No compressor or no such stage means there is nothing linked to conflict with, so
            ' the change is allowed.
            If Compressor Is Nothing Then : Return True : End If
            If Not Compressor.CompressorStage.ContainsKey(StageIndex) Then : Return True : End If

            Dim strCoolingSystemName As String = Compressor.CompressorStage.Item(StageIndex).CoolingSystemName
            Dim objModel As CompressionModel

            If Not IsProposed Then : objModel = CType(mobjModelBase, CompressionModel) : Else : objModel = CType(mobjModelProposed, CompressionModel) : End If
            ' A stage with no linked cooling system accepts any new type.
            If IsNullOrEmptyString(strCoolingSystemName) Then : Return True : End If

            Dim objCoolingSystem As CoolingSystem = Nothing
            Dim objEquip As BaseEquipment = objModel.Room.Equipments.Find(Compressor.CompressorStage.Item(StageIndex).CoolingSystemName)

            ' A stale link name, or a name resolving to a non-CoolingSystem, rejects the change.
            If objEquip Is Nothing Then : Return False : End If
            If TypeOf objEquip Is CoolingSystem Then : objCoolingSystem = CType(objEquip, CoolingSystem) : End If
            If objCoolingSystem Is Nothing Then : Return False : End If
            'Find which "side"
            objCoolingSystem.CoolingSystemResults = CType(objModel.Room.CalculateEquipment(objCoolingSystem.Name, BaseEquipmentType.COOLINGSYSTEM), CoolingSystemResults)
            ' NewCoolingType is a string parsed through ParseCompressorCooling. The match must be
            ' exact; a None cooling system does not accept an arbitrary new type here.
            If ParseCompressorCooling(NewCoolingType) = objCoolingSystem.CoolingSystemResults.CoolingType Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Mirrors IsAftercoolerCoolingTypeValid for the stage keyed by OILCOOLER_INDEX, but
        ''' without the early None shortcut. A None cooling system is still accepted by the final
        ''' comparison, once the compressor and its oil-cooler stage are found.
        ''' </summary>
        Public Function IsOilcoolerCoolingTypeValid(ByVal CoolingSystem As CoolingSystem, ByVal CompressorName As String, ByVal IsProposed As Boolean) As Boolean
            Dim objModel As CompressionModel
            Dim objCompressor As Compressor = Nothing
            'Objs is nothing / is nothing, return False
            If CoolingSystem Is Nothing Then : Return False : End If
            'Find which "side"
            If Not IsProposed Then : objModel = CType(mobjModelBase, CompressionModel) : Else : objModel = CType(mobjModelProposed, CompressionModel) : End If
            CoolingSystem.CoolingSystemResults = CType(objModel.Room.CalculateEquipment(CoolingSystem.Name, BaseEquipmentType.COOLINGSYSTEM), CoolingSystemResults)
            'Get Compressor Object
            Dim objEquip As BaseEquipment = objModel.Room.Equipments.Find(CompressorName)
            If TypeOf objEquip Is Compressor Then : objCompressor = CType(objEquip, Compressor) : End If
            'Body of function
            If objCompressor Is Nothing Then : Return False : End If
            ' Without an oil-cooler stage the compressor cannot take this cooling system.
            If Not objCompressor.CompressorStage.ContainsKey(OILCOOLER_INDEX) Then : Return False : End If
            If objCompressor.CompressorStage.Item(OILCOOLER_INDEX).CoolingType = CoolingSystem.CoolingSystemResults.CoolingType _
                Or CoolingSystem.CoolingSystemResults.CoolingType = enumCoolingType.None Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Validates a proposed oil-cooler cooling type against the cooling system already linked
        ''' to the compressor's oil-cooler stage. An unlinked stage accepts any type.
        ''' </summary>
        Public Function IsOilcoolerCoolingTypeValid(ByRef Compressor As Compressor, ByVal NewCoolingType As String, ByVal IsProposed As Boolean) As Boolean
            If Compressor Is Nothing Then : Return False : End If
            Dim objModel As CompressionModel
            If Not IsProposed Then : objModel = CType(mobjModelBase, CompressionModel) : Else : objModel = CType(mobjModelProposed, CompressionModel) : End If
            ' The oil-cooler stage is read by key here without a ContainsKey test, so the
            ' compressor is expected to have that stage.
            If Not IsNullOrEmptyString(Compressor.CompressorStage.Item(OILCOOLER_INDEX).CoolingSystemName) Then
                Dim objCoolingSystem As CoolingSystem = Nothing
                Dim objEquip As BaseEquipment = objModel.Room.Equipments.Find(Compressor.CompressorStage.Item(OILCOOLER_INDEX).CoolingSystemName)
                If objEquip Is Nothing Then : Return False : End If
                If TypeOf objEquip Is CoolingSystem Then : objCoolingSystem = CType(objEquip, CoolingSystem) : End If
                If objCoolingSystem Is Nothing Then : Return False : End If
                'Find which "side"
                objCoolingSystem.CoolingSystemResults = CType(objModel.Room.CalculateEquipment(objCoolingSystem.Name, BaseEquipmentType.COOLINGSYSTEM), CoolingSystemResults)
                If objCoolingSystem.CoolingSystemResults.CoolingType = ParseCompressorCooling(NewCoolingType) Then
                    Return True
                Else
                    Return False
                End If
            End If

            ' Reached only when the oil-cooler stage has no linked cooling system.
            Return True
        End Function

        ''' <summary>
        ''' Both base and proposed models must be set, since Or evaluates both sides. Example: base
        ''' has 0 compressors and proposed has 2, so the result is True.
        ''' </summary>
        Public Function ContainAtLeastOneCompressor() As Boolean
            If mobjModelBase.Room.GetEquipmentNames(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR).Count > 0 Or mobjModelProposed.Room.GetEquipmentNames(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR).Count > 0 Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Same test as ContainAtLeastOneCompressor, applied to cooling systems in either case.
        ''' </summary>
        Private Function ContainAtLeastOneCoolingSystem() As Boolean
            If mobjModelBase.Room.GetEquipmentNames(BaseEquipmentType.COOLINGSYSTEM).Count > 0 Or mobjModelProposed.Room.GetEquipmentNames(BaseEquipmentType.COOLINGSYSTEM).Count > 0 Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' True when either case alone has two or more compressors. Example: base 1 and proposed 1
        ''' gives False.
        ''' </summary>
        Private Function ContainMoreThanOneCompressor() As Boolean
            If mobjModelBase.Room.GetEquipmentNames(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR).Count > 1 Or mobjModelProposed.Room.GetEquipmentNames(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR).Count > 1 Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Uses And, so it is True only when both cases have zero compressors; it is the opposite
        ''' of ContainAtLeastOneCompressor.
        ''' </summary>
        Private Function ContainNoCompressor() As Boolean
            If mobjModelBase.Room.GetEquipmentNames(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR).Count = 0 And mobjModelProposed.Room.GetEquipmentNames(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR).Count = 0 Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Heat recovery results can be shown only for a cooling system that implements
        ''' INTUEquipment and is linked to a stream. Every other equipment type, an unknown name or
        ''' an empty stream name gives False.
        ''' </summary>
        Private Function CanShowHeatRecoveryResults(ByVal EquipmentName As String, ByVal EquipmentType As BaseEquipmentType, Optional ByVal IsProposed As Boolean = False) As Boolean Implements Compression.ICompressionResultsBuilderToControllerTunnel.CanShowHeatRecoveryResults
            Dim objModel As CompressionModel
            'Objs is nothing / is nothing, return False
            If Not IsProposed Then : objModel = CType(mobjModelBase, CompressionModel) : Else : objModel = CType(mobjModelProposed, CompressionModel) : End If
            If objModel Is Nothing Then : Return False : End If
            Dim objNTUEquipment As INTUEquipment

            Dim objEquip As BaseEquipment = objModel.Room.Equipments.Find(EquipmentName)
            ' TypeOf on Nothing is False, so an unknown EquipmentName returns here.
            If Not TypeOf objEquip Is INTUEquipment Then : Return False : End If
            objNTUEquipment = CType(objEquip, INTUEquipment)

            ' Only the COOLINGSYSTEM type can return True; the Select is the place to add more
            ' types.
            Select Case EquipmentType
                Case BaseEquipmentType.COOLINGSYSTEM
                    If objNTUEquipment IsNot Nothing Then
                        If Not IsNullOrEmptyString(objNTUEquipment.StreamName) Then
                            Return True
                        End If
                    End If
                Case Else
                    Return False
            End Select
            Return False
        End Function

        ''' <summary>
        ''' Generate the list of compressors (or compressor stages) whose cooling element is either free or already linked to the specified equipment.
        ''' </summary>
        ''' <param name="EquipmentName">Name of the equipment for which the compressed air equipment list is generated.</param>
        ''' <param name="Type">Type of the equipment specified by the parameter EquipmentName</param>
        ''' <param name="IsProposedCase">Indicate if it is the proposed or base case that must be used to generate the compressed air equipment list.</param>
        ''' <returns>a list of compressed air equipment that are free or already linked to it.</returns>
        Public Function GenerateAvailableCompressorsFor(ByVal EquipmentName As String, ByVal Type As BaseEquipmentType, ByVal IsProposedCase As Boolean) As List(Of String)
            ' Works on objModel.Equipments rather than Room.Equipments, unlike the validity
            ' checks. An unknown or mistyped EquipmentName yields an empty list, never Nothing.
            Dim objResultList As New List(Of String)
            Dim objModel As CompressionModel
            ' The flag is tested in the opposite order from the other methods; True still selects
            ' the proposed model.
            If IsProposedCase Then : objModel = CType(mobjModelProposed, CompressionModel) : Else : objModel = CType(mobjModelBase, CompressionModel) : End If
            If objModel Is Nothing Then : Return objResultList : End If

            Select Case Type
                ' Intercooler entries are per stage, so one compressor can add several labels.
                Case BaseEquipmentType.INTERCOOLER
                    Dim objCoolingSystem As CoolingSystem = Nothing
                    Dim objEquip As BaseEquipment = objModel.Equipments.Find(EquipmentName)
                    If objEquip IsNot Nothing Then
                        If TypeOf objEquip Is CoolingSystem Then : objCoolingSystem = CType(objEquip, CoolingSystem) : End If
                    End If
                    If objCoolingSystem IsNot Nothing Then
                        For Each objEquipment As BaseEquipment In objModel.Equipments
                            If TypeOf objEquipment Is Compressor Then
                                Dim objCompressor As Compressor = CType(objEquipment, Compressor)
                                ' Example: a compressor C1 with stage keys -2, -1, 1 and 2, both
                                ' unlinked, adds two labels: C1 plus the bracket text plus "1)",
                                ' and the same ending "2)".
                                For Each StageIndex As Integer In objCompressor.CompressorStage.Keys
                                    ' Keys -1 and -2 are skipped, so only the remaining stage keys
                                    ' are offered as intercoolers.
                                    If Not StageIndex = -1 And Not StageIndex = -2 Then
                                        If IsNullOrEmptyString(objCompressor.CompressorStage.Item(StageIndex).CoolingSystemName) Or objCompressor.CompressorStage.Item(StageIndex).CoolingSystemName = objCoolingSystem.Name Then
                                            ' Offered when the stage is unlinked or already linked
                                            ' to this cooling system, so the current link stays
                                            ' selectable.
                                            objResultList.Add(objCompressor.Name & ResourcesUtil.GetString(STR_BRACKET_INTER, LanguageSelection.Default) & StageIndex & ")")
                                        End If
                                    End If
                                Next
                            End If
                        Next
                    End If
                ' Aftercooler candidates are whole compressors, listed by plain name.
                Case BaseEquipmentType.AFTERCOOLER
                    Dim objCoolingSystem As CoolingSystem = Nothing
                    Dim objEquip As BaseEquipment = objModel.Equipments.Find(EquipmentName)
                    If objEquip IsNot Nothing Then
                        If TypeOf objEquip Is CoolingSystem Then : objCoolingSystem = CType(objEquip, CoolingSystem) : End If
                    End If
                    If objCoolingSystem IsNot Nothing Then
                        For Each objEquipment As BaseEquipment In objModel.Equipments
                            If TypeOf objEquipment Is Compressor Then
                                Dim objCompressor As Compressor = CType(objEquipment, Compressor)
                                ' A compressor already attached to a centralized aftercooler is
                                ' excluded from direct cooling-system links.
                                If IsNullOrEmptyString(objCompressor.CentralizedAftercoolerName) Then
                                    If objCompressor.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) Then
                                        ' An aftercooler stage of Centralized type is served by a
                                        ' centralized aftercooler, not by a cooling system, so it
                                        ' is skipped.
                                        If Not objCompressor.CompressorStage.Item(AFTERCOOLER_INDEX).CoolingType = enumCoolingType.Centralized Then
                                            ' Free stages and stages already linked to this
                                            ' cooling system are both listed.
                                            If IsNullOrEmptyString(objCompressor.CompressorStage.Item(AFTERCOOLER_INDEX).CoolingSystemName) Then
                                                objResultList.Add(objCompressor.Name)
                                            ElseIf objCompressor.CompressorStage.Item(AFTERCOOLER_INDEX).CoolingSystemName = objCoolingSystem.Name Then
                                                objResultList.Add(objCompressor.Name)
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    End If
                ' Oil-cooler candidates are listed by compressor name, free or already linked to
                ' this cooling system.
                Case BaseEquipmentType.OILCOOLERCOMPRESSEDAIR
                    Dim objCoolingSystem As CoolingSystem = Nothing
                    Dim objEquip As BaseEquipment = objModel.Equipments.Find(EquipmentName)
                    If objEquip IsNot Nothing Then
                        If TypeOf objEquip Is CoolingSystem Then : objCoolingSystem = CType(objEquip, CoolingSystem) : End If
                    End If
                    If objCoolingSystem IsNot Nothing Then
                        For Each objEquipment As BaseEquipment In objModel.Equipments
                            If TypeOf objEquipment Is Compressor Then
                                Dim objCompressor As Compressor = CType(objEquipment, Compressor)
                                If objCompressor.CompressorStage.ContainsKey(OILCOOLER_INDEX) Then
                                    If IsNullOrEmptyString(objCompressor.CompressorStage.Item(OILCOOLER_INDEX).CoolingSystemName) Then
                                        objResultList.Add(objCompressor.Name)
                                    ElseIf objCompressor.CompressorStage.Item(OILCOOLER_INDEX).CoolingSystemName = objCoolingSystem.Name Then
                                        objResultList.Add(objCompressor.Name)
                                    End If
                                Else
                                    ' A compressor with no oil-cooler stage key is still listed.
                                    objResultList.Add(objCompressor.Name)
                                End If
                            End If
                        Next
                    End If
                ' Lists compressors whose aftercooler stage is of Centralized type and has no
                ' cooling system. Each must also be free or already attached to this centralized
                ' aftercooler.
                Case BaseEquipmentType.CENTRALIZEDAFTERCOOLER
                    Dim objCentralizedAftercooler As CentralizedAftercooler = Nothing
                    Dim objEquip As BaseEquipment = objModel.Equipments.Find(EquipmentName)
                    If objEquip IsNot Nothing Then
                        If TypeOf objEquip Is CentralizedAftercooler Then : objCentralizedAftercooler = CType(objEquip, CentralizedAftercooler) : End If
                    End If
                    If objCentralizedAftercooler IsNot Nothing Then
                        For Each objEquipment As BaseEquipment In objModel.Equipments
                            If TypeOf objEquipment Is Compressor Then
                                Dim objCompressor As Compressor = CType(objEquipment, Compressor)
                                ' The aftercooler stage's type is turned into its string form and
                                ' parsed back for the comparison below; with no aftercooler stage
                                ' the string stays empty.
                                Dim strCoolingType As String = ""
                                If objCompressor.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) Then
                                    strCoolingType = CompressorCoolingToString(objCompressor.CompressorStage.Item(AFTERCOOLER_INDEX).CoolingType)
                                End If
                                ' Both conditions must hold: Centralized type, and no direct
                                ' cooling-system link on the same stage.
                                If ParseCompressorCooling(strCoolingType) = enumCoolingType.Centralized AndAlso IsNullOrEmptyString(objCompressor.CompressorStage.Item(AFTERCOOLER_INDEX).CoolingSystemName) Then
                                    If IsNullOrEmptyString(objCompressor.CentralizedAftercoolerName) Then
                                        objResultList.Add(objCompressor.Name)
                                    ElseIf objCompressor.CentralizedAftercoolerName = objCentralizedAftercooler.Name Then
                                        objResultList.Add(objCompressor.Name)
                                    End If
                                End If
                            End If
                        Next
                    End If
            End Select
            ' Order follows the iteration order of objModel.Equipments; no sorting is done.
            Return objResultList
        End Function

        ''' <summary>
        ''' Lists heat recovery equipment that a stream may use: equipment not yet tied to any
        ''' stream, or already tied to StreamName. The model for the chosen case must exist, since
        ''' it is not checked for Nothing.
        ''' </summary>
        Public Overrides Function GenerateUtilityEquipmentList(ByVal StreamName As String, ByVal IsProposed As Boolean) As System.Collections.Generic.List(Of String)
            Dim objResult As New List(Of String)
            Dim objModel As CompressionModel

            If Not IsProposed Then : objModel = CType(mobjModelBase, CompressionModel) : Else : objModel = CType(mobjModelProposed, CompressionModel) : End If
            For Each objEquip As BaseEquipment In objModel.Equipments
                If TypeOf objEquip Is IHeatRecoveryEquipment Then
                    Dim HeatRecoveryEquipment As IHeatRecoveryEquipment = CType(objEquip, IHeatRecoveryEquipment)
                    ' Or evaluates both sides; an empty stream name on the equipment means it is
                    ' free.
                    If IsNullOrEmptyString(HeatRecoveryEquipment.StreamName) Or HeatRecoveryEquipment.StreamName = StreamName Then
                        objResult.Add(objEquip.Name)
                    End If
                End If
            Next
            Return objResult
        End Function

        ''' <summary>
        ''' Generate a list of Cooling System Name filtered by the cooling type.
        ''' </summary>
        ''' <param name="CoolingType">A compatible cooling type to apply
        ''' <para>The cooling systems added are those of that cooling type or of cooling type (None).</para>
        ''' </param>
        ''' <param name="IsProposed">Indicate if it is the proposed or base case that must be used.</param>
        ''' <returns>A list of cooling systems which match the parameter.</returns>
        Public Function GenerateCompressorStage_CoolingSystemList(ByVal CoolingType As enumCoolingType, ByVal IsProposed As Boolean) As List(Of String)
            Dim objResult As New List(Of String)
            Dim objCoolingSystemResults As CoolingSystemResults = Nothing
            Dim objModel As CompressionModel
            'Find which "side"
            If Not IsProposed Then
                objModel = CType(mobjModelBase, CompressionModel)
            Else
                objModel = CType(mobjModelProposed, CompressionModel)
            End If
            ' Every cooling system in the room is recalculated here to learn its cooling type, so
            ' this loop costs one CalculateEquipment call per system.
            For Each objEquip As BaseEquipment In objModel.Room.Equipments
                If TypeOf objEquip Is CoolingSystem Then
                    objCoolingSystemResults = CType(objModel.Room.CalculateEquipment(objEquip.Name, BaseEquipmentType.COOLINGSYSTEM), CoolingSystemResults)
                    ' Example: asking for a given type returns systems of that type plus all None
                    ' systems. Asking for None returns only None systems.
                    If objCoolingSystemResults.CoolingType = CoolingType Or objCoolingSystemResults.CoolingType = enumCoolingType.None Then
                        objResult.Add(objEquip.Name)
                    End If
                End If
            Next
            Return objResult
        End Function

        ''' <summary>
        ''' Builds a table of each compressor cooling element of the requested kind and its stage
        ''' outlet temperature, keyed by display name. Compressor names come from the room and are
        ''' sorted, so entries are added alphabetically by compressor.
        ''' </summary>
        Public Function GenerateCoolingSystem_AllCompressorsList(ByVal EquipmentType As BaseEquipmentType, ByVal IsProposed As Boolean) As Dictionary(Of String, StructCoolingSystemLink)
            Dim ObjList As New Dictionary(Of String, StructCoolingSystemLink)
            Dim CoolingSystem As StructCoolingSystemLink
            Dim objCompressor As Compressor
            Dim objModel As CompressionModel
            Dim strEquipName As String
            Dim objNameList As New List(Of String)

            If IsProposed = False Then : objModel = CType(mobjModelBase, CompressionModel) : Else : objModel = CType(mobjModelProposed, CompressionModel) : End If
            ' The names come from Room but each compressor is then looked up in
            ' objModel.Equipments.
            objNameList = objModel.Room.GetEquipmentNames(BaseEquipmentType.COMPRESSORCOMPRESSEDAIR)
            ' Sorting fixes the insertion order of the dictionary entries for callers that
            ' enumerate it.
            objNameList.Sort()
            For Each strEquipName In objNameList
                objCompressor = CType(objModel.Equipments.Find(strEquipName), Compressor)
                If objCompressor IsNot Nothing Then
                    Select Case EquipmentType
                        Case BaseEquipmentType.AFTERCOOLER
                            If objCompressor.CompressorStage.ContainsKey(AFTERCOOLER_INDEX) Then
                                CoolingSystem = New StructCoolingSystemLink
                                CoolingSystem.Name = objCompressor.Name
                                CoolingSystem.Tout = New Units.Temperature(objCompressor.CompressorStage.Item(AFTERCOOLER_INDEX).ToutCoolingStage)
                                ' Dictionary.Add throws if the same key is added twice, so each
                                ' compressor name must be unique.
                                ObjList.Add(objCompressor.Name, CoolingSystem)
                            End If
                        Case BaseEquipmentType.INTERCOOLER
                            For Each StageIndex As Integer In objCompressor.CompressorStage.Keys
                                ' Keys -1 and -2 are excluded, so the intercooler entries match
                                ' the stage labels offered by GenerateAvailableCompressorsFor.
                                If Not StageIndex = -1 And Not StageIndex = -2 Then
                                    CoolingSystem = New StructCoolingSystemLink
                                    ' The key is the stage label (name, bracket text, index, ")"),
                                    ' so several stages of one compressor get distinct keys.
                                    CoolingSystem.Name = objCompressor.Name & ResourcesUtil.GetString(STR_BRACKET_INTER, LanguageSelection.Default) & StageIndex.ToString & ")"
                                    CoolingSystem.Tout = New Units.Temperature(objCompressor.CompressorStage.Item(StageIndex).ToutCoolingStage)
                                    ' Keyed by the composite label rather than the compressor
                                    ' name, unlike the aftercooler and oil-cooler cases.
                                    ObjList.Add(CoolingSystem.Name, CoolingSystem)
                                End If
                            Next
                        Case BaseEquipmentType.OILCOOLERCOMPRESSEDAIR
                            If objCompressor.CompressorStage.ContainsKey(OILCOOLER_INDEX) Then
                                CoolingSystem = New StructCoolingSystemLink
                                CoolingSystem.Name = objCompressor.Name
                                CoolingSystem.Tout = New Units.Temperature(objCompressor.CompressorStage.Item(OILCOOLER_INDEX).ToutCoolingStage)
                                ObjList.Add(objCompressor.Name, CoolingSystem)
                            End If
                    End Select
                End If
            Next
            ' Other equipment types leave the dictionary empty; compressors without the requested
            ' stage are simply absent.
            Return ObjList
        End Function
    End Class
End Namespace
