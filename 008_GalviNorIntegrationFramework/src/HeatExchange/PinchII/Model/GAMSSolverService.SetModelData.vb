' Builds the solver's input data for a heat-exchange network: it declares every GAMS set and
' parameter in _DB and then fills them from _CurrentNetwork, _NetworkCreator and the parent
' networks. SetModelData first registers all symbols. The segment-based temperature symbols are
' added only for segmented networks, and the whole-stream ones only otherwise. A first pass over
' the network items only measures the longest trunk, branch and segment counts, which size the
' shared node index sets. A second pass walks each stream again and emits per-stream, per-branch,
' per-utility and per-unit records keyed by GUID strings and 1-based node numbers. Approach
' temperatures, stream temperature links and the model-selection flags chosen from gamsModel and
' the presence of branches are added last.
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.Model
Imports GalviNor.Integration.Framework.HeatExchange.ViewModel
Imports GalviNor.Integration.Framework.HeatExchange.ViewModel.DesignEditor
Imports GalviNor.Integration.Framework.HeatExchange.PinchII.ViewModel
Imports GalviNor.Units
Imports GAMS
Imports GalviNor.Util
Imports GalviNor.Util.UtilModule

Namespace HeatExchange.PinchII.Model
	Partial Public Class GAMSSolverService
		Implements IDisposable

#Region "Private methods"

		''' <summary>
		''' Apart from the closing switch that raises the x flags, everything depends only on the
		''' network, not on gamsModel. The method only adds symbols and records to _DB and returns
		''' nothing. It relies on _DB, _CurrentNetwork and _NetworkCreator being set before it is
		''' called. Node numbers written into keys are 1-based strings, and stream keys are GUID
		''' strings, so the label formats used here must match everywhere a record refers to the
		''' same element.
		''' </summary>
		Private Sub SetModelData(ByVal gamsModel As PinchGAMSModel)

			'Whether the network contains at least one split
			'If yes, then the segment set is required
			Dim ContainsSplit As Boolean = False

			' This flag is read once and decides, for the whole network, which temperature
			' description is emitted. When True, the per-segment symbols (mm, nn, smm, TShmm and
			' their relatives) are written. When False, one TSh/TTh/cph or TSc/TTc/cpc value is
			' written per stream. The two descriptions never coexist, and every later use of a
			' conditionally created symbol is guarded by this same flag.
			Dim ContainsSegmentation As Boolean = _CurrentNetwork.ContainsSegmentation()

#Region "SET DEFINITIONS AND ADDITION"

			' Each AddSet call registers a symbol under the quoted name with a fixed dimension
			' count, and every record added later must carry exactly that many index strings. The
			' quoted names are what the solver side sees, so renaming one changes the model's
			' data. Hot and cold stream sets are keyed by stream group GUID strings.
			Dim ISet As GAMSSet = _DB.AddSet("i", 1, "hot streams")
			Dim JSet As GAMSSet = _DB.AddSet("j", 1, "cold streams")

			' ii and jj receive exactly the same GUIDs as i and j in the second pass. This gives
			' the model a second, independent index over the same hot and cold streams.
			Dim IISet As GAMSSet = _DB.AddSet("ii", 1, "hot streams")
			Dim JJSet As GAMSSet = _DB.AddSet("jj", 1, "cold streams")

			' k and l hold the node labels "1".."N" shared by all hot or all cold trunks, where N
			' is the largest trunk node count measured in the first pass. Which nodes belong to a
			' given stream is expressed separately through sk and sj.
			Dim KSet As GAMSSet = _DB.AddSet("k", 1, "node on hot streams")
			Dim LSet As GAMSSet = _DB.AddSet("l", 1, "node on cold streams")

			' kk and ll are the branch counterparts of k and l. They are sized by the largest
			' BranchNodesCount result over all branches leaving splitting or merging connectors.
			Dim KKSet As GAMSSet = _DB.AddSet("kk", 1, "node on splitted hot stream")
			Dim LLSet As GAMSSet = _DB.AddSet("ll", 1, "node on splitted cold stream")

			' u receives a fixed element "1" in addition to one element per utility stream GUID.
			' Environment connector matches are recorded against that "1" label.
			Dim USet As GAMSSet = _DB.AddSet("u", 1, "utility stream")
			' r and Rr both receive each hot branch GUID, just as s and Ss both receive each cold
			' branch GUID. Only streams leaving a splitting or merging connector that are not
			' trunk streams become branches.
			Dim RSet As GAMSSet = _DB.AddSet("r", 1, "hot branch")

			Dim RRSet As GAMSSet = _DB.AddSet("Rr", 1, "hot branch")

			Dim SSet As GAMSSet = _DB.AddSet("s", 1, "cold branch")
			Dim SSSet As GAMSSet = _DB.AddSet("Ss", 1, "cold branch")


			' Segment index sets exist only for segmented networks. Otherwise these variables stay
			' Nothing and must not be dereferenced, which is why each later use sits behind the
			' ContainsSegmentation check.
			Dim MMSet As GAMSSet = Nothing
			If ContainsSegmentation Then
				MMSet = _DB.AddSet("mm", 1, "number of segments on hot streams")
			End If

			Dim NNSet As GAMSSet = Nothing
			If ContainsSegmentation Then
				NNSet = _DB.AddSet("nn", 1, "number of segments on cold streams")
			End If


			' Bypass pairs are stored as (next branch GUID, branch GUID). There is one record for
			' each stream that FindNextBranches returns for a branch, and Fhbyp/Fcbyp carry the
			' matching fractions.
			Dim HBypSet As GAMSSet = _DB.AddSet("HBYP", 2, "bypass from RR to r")
			Dim CBypSet As GAMSSet = _DB.AddSet("CBYP", 2, "bypass from SS to s")

			' Split sets pair a stream group GUID with the trunk node number at which the trunk
			' walk met a splitting point. The number is the node index after it has been
			' incremented for that point.
			Dim HSplitSet As GAMSSet = _DB.AddSet("HSPLIT", 2, "Set of hot nodes ik at which stream splitting occurs")
			Dim CSplitSet As GAMSSet = _DB.AddSet("CSPLIT", 2, "Set of hot nodes jl at which stream splitting occurs")

			' Each branch gets one record (stream group GUID, trunk node position from
			' GetBranchNodePositionOnTrunk, branch GUID). HBR2 and CBR2 receive identical records
			' to HBR and CBR.
			Dim HBRSet As GAMSSet = _DB.AddSet("HBR", 3, "Set of hot branches r which are produced by the splits at node ik")
			Dim CBRSet As GAMSSet = _DB.AddSet("CBR", 3, "Set of cold branches s which are produced by the splits at node jl")

			Dim HBR2Set As GAMSSet = _DB.AddSet("HBR2", 3, "Set of hot branches r which are produced by the splits at node ik")
			Dim CBR2Set As GAMSSet = _DB.AddSet("CBR2", 3, "Set of cold branches s which are produced by the splits at node jl")

			' Process-to-process matches are split by where each side of the exchanger sits: m has
			' both sides on trunks, mshp has the hot side on a branch, mscp has the cold side on a
			' branch, and mshc has both sides on branches. Every key is (hot id, cold id, hot
			' node, cold node), where a branch side uses the first stream of its branch as its id.
			Dim ExcProExcPro As GAMSSet = _DB.AddSet("m", 4, "existing process-process matches")
			Dim ExcProExcProHotSplit As GAMSSet = _DB.AddSet("mshp", 4, "existing process-process matches located on the splitted stream")

			Dim ExcProExcProColdSplit As GAMSSet = _DB.AddSet("mscp", 4, "existing process-process matches located on the splitted stream")
			Dim ExcProExcProBothSplit As GAMSSet = _DB.AddSet("mshc", 4, "existing process-process matches located on the splitted stream")

			' Utility matches are keyed (utility id, stream or branch id, node). c collects trunk
			' coolers plus environment connectors, while cr collects trunk coolers only. cs and hs
			' hold coolers and heaters found on branches.
			Dim ExcCU As GAMSSet = _DB.AddSet("c", 3, "existing cold utility match")
			Dim ExcCUEnv As GAMSSet = _DB.AddSet("cr", 3, "existing cold utility match except environment")
			Dim ExcCUSplit As GAMSSet = _DB.AddSet("cs", 3, "existing cold utility match at splitted stream")

			Dim ExcHU As GAMSSet = _DB.AddSet("h", 3, "existing hot utility match")
			Dim ExcHUSplit As GAMSSet = _DB.AddSet("hs", 3, "existing hot utility match at splitted stream")

			' For each stream with n nodes, sk lists nodes 1..n, spk lists 1..n-1 (the nodes that
			' have a successor), and lasth holds n. The cold, branch and segment families below
			' follow the same all / all-but-last / last pattern.
			Dim skSet As GAMSSet = _DB.AddSet("sk", 2, "nodes for hot stream i")
			Dim spkSet As GAMSSet = _DB.AddSet("spk", 2, "nodes (k-1) for hot stream i")
			Dim lasthSet As GAMSSet = _DB.AddSet("lasth", 2, "last node on hot stream")

			Dim sjSet As GAMSSet = _DB.AddSet("sj", 2, "nodes for cold stream j")
			Dim spjSet As GAMSSet = _DB.AddSet("spj", 2, "nodes (l-1) for hot stream j")
			' The variable lastSet is registered as "lastsh" and receives the last node of each
			' hot branch. lastcSet ("lastc") further down receives the last node of each cold
			' trunk.
			Dim lastSet As GAMSSet = _DB.AddSet("lastsh", 2, "last node on splitted hot stream")

			Dim skkSet As GAMSSet = _DB.AddSet("skk", 2, "nodes for splitted hot stream i")
			Dim spkkSet As GAMSSet = _DB.AddSet("spkk", 2, "nodes (kk-1) for splitted hot stream i")
			Dim lastscSet As GAMSSet = _DB.AddSet("lastsc", 2, "last node on splitted cold stream")

			Dim sjjSet As GAMSSet = _DB.AddSet("sjj", 2, "nodes for splitted cold stream jj")
			Dim spjjSet As GAMSSet = _DB.AddSet("spjj", 2, "nodes (l-1) for splitted cold stream jj")
			Dim lastcSet As GAMSSet = _DB.AddSet("lastc", 2, "last node on cold stream")

			' Per-stream segment sets are filled from sg.Segments.Count for trunks. For branches
			' they are filled from the owning stream group's segment count, so a branch always
			' gets the full segment range of its group.
			Dim smmSet As GAMSSet = Nothing
			If ContainsSegmentation Then
				smmSet = _DB.AddSet("smm", 2, "segments for hot stream i")
			End If

			Dim snnSet As GAMSSet = Nothing
			If ContainsSegmentation Then
				snnSet = _DB.AddSet("snn", 2, "segments for cold stream j")
			End If

			Dim smmrSet As GAMSSet = Nothing
			If ContainsSegmentation Then
				smmrSet = _DB.AddSet("smmr", 2, "segments for splitted hot stream r")
			End If

			Dim smmprSet As GAMSSet = Nothing
			If ContainsSegmentation Then
				smmprSet = _DB.AddSet("smmpr", 2, "segments-1 for splitted hot stream r")
			End If

			Dim snnsSet As GAMSSet = Nothing
			If ContainsSegmentation Then
				snnsSet = _DB.AddSet("snns", 2, "segments for splitted cold stream s")
			End If

			Dim snnpsSet As GAMSSet = Nothing
			If ContainsSegmentation Then
				snnpsSet = _DB.AddSet("snnps", 2, "segments-1 for splitted cold stream s")
			End If

			Dim lastmmrSet As GAMSSet = Nothing
			If ContainsSegmentation Then
				lastmmrSet = _DB.AddSet("lastmmr", 2, "the last segment on branch r")
			End If

			Dim lastnnsSet As GAMSSet = Nothing
			If ContainsSegmentation Then
				lastnnsSet = _DB.AddSet("lastnns", 2, "the last segment on branch s")
			End If

			Dim smmpSet As GAMSSet = Nothing
			If ContainsSegmentation Then
				smmpSet = _DB.AddSet("smmp", 2, "segments-1 for hot stream i")
			End If

			Dim snnpSet As GAMSSet = Nothing
			If ContainsSegmentation Then
				snnpSet = _DB.AddSet("snnp", 2, "segments-1 for cold stream j")
			End If

			' The first-node and first-segment sets always receive the label "1" for every stream
			' or branch they cover.
			Dim firstkSet As GAMSSet = _DB.AddSet("firstk", 2, "first node in stream i")
			Dim firstlSet As GAMSSet = _DB.AddSet("firstl", 2, "first node in stream j")
			Dim firstkkSet As GAMSSet = _DB.AddSet("firstkk", 2, "first node in stream r")
			Dim firstllSet As GAMSSet = _DB.AddSet("firstll", 2, "first node in stream l")

			Dim firstrmmSet As GAMSSet = Nothing
			If ContainsSegmentation Then
				firstrmmSet = _DB.AddSet("firstrmm", 2, "first segment in stream r")
			End If

			Dim firstsnnSet As GAMSSet = Nothing
			If ContainsSegmentation Then
				firstsnnSet = _DB.AddSet("firstsnn", 2, "first segment in stream s")
			End If

			Dim firstimmSet As GAMSSet = Nothing
			If ContainsSegmentation Then
				firstimmSet = _DB.AddSet("firstimm", 2, "first segment in stream i")
			End If

			Dim lastimmSet As GAMSSet = Nothing
			If ContainsSegmentation Then
				lastimmSet = _DB.AddSet("lastimm", 2, "last segment in stream i")
			End If

			Dim firstjnnSet As GAMSSet = Nothing
			If ContainsSegmentation Then
				firstjnnSet = _DB.AddSet("firstjnn", 2, "first segment in stream j")
			End If

			Dim lastjnnSet As GAMSSet = Nothing
			If ContainsSegmentation Then
				lastjnnSet = _DB.AddSet("lastjnn", 2, "last segment in stream j")
			End If

			' OrgStR and OrgStS map each branch GUID back to the GUID of the stream group it
			' leaves. The branch records carry no temperature data of their own and depend on this
			' link.
			Dim OrgStRSet As GAMSSet = _DB.AddSet("OrgStR", 2, "original stream i for branch r")
			Dim OrgStSSet As GAMSSet = _DB.AddSet("OrgStS", 2, "original stream j for branch s")

			' The process unit sets list existing energy connectors with their node. PUi and PUj
			' are filled during the trunk walk, while PUr and PUs are filled in the process unit
			' region for connectors on branches. The QPU parameters hold each connector's computed
			' duty in kW.
			Dim PUiSet As GAMSSet = _DB.AddSet("PUi", 2, "existing process unit on i")
			Dim PUjSet As GAMSSet = _DB.AddSet("PUj", 2, "existing process unit on j")
			Dim PUrSet As GAMSSet = _DB.AddSet("PUr", 2, "existing process unit on r")
			Dim PUsSet As GAMSSet = _DB.AddSet("PUs", 2, "existing process unit on i")
			' These four link sets are filled at the very end from StreamsTemperatureLinks. Each
			' link goes into exactly one set according to the hot/cold kind of its from and to
			' groups.
			Dim LinkedStriiSet As GAMSSet = _DB.AddSet("LinkedStrii", 2, "Streams in which there is a connection between the target T of i and supply T of ii")
			Dim LinkedStrjjSet As GAMSSet = _DB.AddSet("LinkedStrjj", 2, "Streams in which there is a connection between the target T of j and supply T of jj")
			Dim LinkedStrijSet As GAMSSet = _DB.AddSet("LinkedStrij", 2, "Streams in which there is a connection between the supply T of i and target T of j")
			Dim LinkedStrjiSet As GAMSSet = _DB.AddSet("LinkedStrji", 2, "Streams in which there is a connection between the supply T of i and target T of j")

			' re and se hold branches whose WasRetrofitted is False, while rn and sn hold those
			' where it is True. rb and sb additionally hold branches for which
			' IsBranchConnectToTrunk returns False.
			Dim reSet As GAMSSet = _DB.AddSet("re", 1, "Existing hot branches")
			Dim seSet As GAMSSet = _DB.AddSet("se", 1, "Existing hot branches")
			Dim rnSet As GAMSSet = _DB.AddSet("rn", 1, "New hot branches")
			Dim snSet As GAMSSet = _DB.AddSet("sn", 1, "New cold branches")
			Dim rbSet As GAMSSet = _DB.AddSet("rb", 1, "Hot branches not connected to main stream")
			Dim sbSet As GAMSSet = _DB.AddSet("sb", 1, "Cold branches not connected to main stream")

#End Region

#Region "PARAMTER DECLARATIONS"

			' Each area parameter shares the key of its match set. Its value is the area stored in
			' _NetworkCreator.IExchangerAreas for that unit, in square metres, or 0 when no area
			' has been stored.
			Dim ApexParam As GAMSParameter = _DB.AddParameter("Apex", 4, "Surface Area of m Exchanger")
			Dim ApsaexParam As GAMSParameter = _DB.AddParameter("Apsaex", 4, "Surface Area of mshp Exchanger")
			Dim ApsbexParam As GAMSParameter = _DB.AddParameter("Apsbex", 4, "Surface Area of mscp Exchanger")
			Dim ApscexParam As GAMSParameter = _DB.AddParameter("Apscex", 4, "Surface Area of mshc Exchanger")

			Dim AhexParam As GAMSParameter = _DB.AddParameter("Ahex", 3, "Surface Area of a Heater located on the trunk")
			Dim AhsexParam As GAMSParameter = _DB.AddParameter("Ahsex", 3, "Surface Area of a Heater located on a branch")
			Dim AcexParam As GAMSParameter = _DB.AddParameter("Acex", 3, "Surface Area of a Cooler located on the trunk")
			Dim AcsexParam As GAMSParameter = _DB.AddParameter("Acsex", 3, "Surface Area of a Cooler located on a branch")

			' Heat transfer coefficients are written in kW/(m²·°C). Branches (hhr, hcs) copy the
			' value from their stream group, so a branch never has its own coefficient here.
			Dim hhParam As GAMSParameter = _DB.AddParameter("hh", 1, "heat transfer coef of hot stream i")
			Dim hcParam As GAMSParameter = _DB.AddParameter("hc", 1, "heat transfer coef of cold stream j")
			Dim huParam As GAMSParameter = _DB.AddParameter("hu", 1, "heat transfer coef of utility")
			Dim hhrParam As GAMSParameter = _DB.AddParameter("hhr", 1, "htc of stream r")
			Dim hcsParam As GAMSParameter = _DB.AddParameter("hcs", 1, "htc of stream s")

			' Per-segment source and target temperatures are written in kelvin, and heat capacity
			' flow rates in kW/°C. Each is keyed (stream GUID, segment number), with segment m
			' taken from Segments(m - 1).
			Dim TShmmParam As GAMSParameter = Nothing
			If ContainsSegmentation Then
				TShmmParam = _DB.AddParameter("TShmm", 2, "source temperature for hot stream i in segment mm")
			End If

			Dim TThmmParam As GAMSParameter = Nothing
			If ContainsSegmentation Then
				TThmmParam = _DB.AddParameter("TThmm", 2, "target temperature for hot stream i in segment mm")
			End If

			Dim cphsParam As GAMSParameter = Nothing
			If ContainsSegmentation Then
				cphsParam = _DB.AddParameter("cphs", 2, "cp for hot stream i in segment mm")
			End If

			Dim TScnnParam As GAMSParameter = Nothing
			If ContainsSegmentation Then
				TScnnParam = _DB.AddParameter("TScnn", 2, "source temperature for cold stream j in segment nn")
			End If

			Dim TTcnnParam As GAMSParameter = Nothing
			If ContainsSegmentation Then
				TTcnnParam = _DB.AddParameter("TTcnn", 2, "target temperature for cold stream j in segment nn")
			End If

			Dim cpcsParam As GAMSParameter = Nothing
			If ContainsSegmentation Then
				cpcsParam = _DB.AddParameter("cpcs", 2, "cp for cold stream j in segment nn")
			End If

			' The split fractions are stored as fractions, not percentages. For example, an
			' AbsoluteSplitRatio of 40 is written as 0.4.
			Dim FhinParam As GAMSParameter = _DB.AddParameter("Fhin", 1, "split ratio of a hot branch")
			Dim FcinParam As GAMSParameter = _DB.AddParameter("Fcin", 1, "split ratio of a cold branch")
			Dim FhbypParam As GAMSParameter = _DB.AddParameter("Fhbyp", 2, "split ratio o fall bypass branch")
			Dim FcbypParam As GAMSParameter = _DB.AddParameter("Fcbyp", 2, "split ratio o fall bypass branch")

			' Tin and Tout are written in kelvin per utility stream GUID. AUC holds the operating
			' cost factor computed in the utility block of the second pass.
			Dim TinParam As GAMSParameter = _DB.AddParameter("Tin", 1, "Inlet temperature of the utility stream")
			Dim ToutParam As GAMSParameter = _DB.AddParameter("Tout", 1, "Outlet temperature of the utility stream")
			Dim AUCParam As GAMSParameter = _DB.AddParameter("AUC", 1, "annualized utility cost")


			' Dimension-0 parameters are scalars. Their single record is added with an empty key
			' array, as done for sigma and the other scalars below.
			Dim sigmaParam As GAMSParameter = _DB.AddParameter("sigma", 0, "annualization factor")
			' The approach temperature tables are filled after the second pass from the collected
			' hot, cold and utility lists. Each value is the pairwise minimum minus
			' _NetworkCreator.DTFlexibility.
			Dim EMATijParam As GAMSParameter = _DB.AddParameter("EMATij", 2, "Exchanger minimum approach temperature")
			Dim EMATuiParam As GAMSParameter = _DB.AddParameter("EMATui", 2, "Exchanger minimum approach temperature")
			Dim EMATujParam As GAMSParameter = _DB.AddParameter("EMATuj", 2, "Exchanger minimum approach temperature")

			' These weights are written only for heaters and coolers on trunks, keyed (utility id,
			' stream group id, node).
			Dim c1ujlParam As GAMSParameter = _DB.AddParameter("c1ujl", 3, "Hot utility coefficient weight in the objective function")
			Dim c1uikParam As GAMSParameter = _DB.AddParameter("c1uik", 3, "Cold utility coefficient weight in the objective function")

			' The capital cost coefficients come in three families, c6, c7 and FixCost, each with
			' eight variants. The ij, is, rj and rs variants cover process matches by trunk/branch
			' position, and uj, us, ui and ur cover heaters and coolers on trunks and branches.
			' Values come from GetIExchangerCapitalCost: FixCost uses ParamA, c6 uses ParamB in
			' $/m², and c7 uses ParamC.
			Dim c6ijParam As GAMSParameter = _DB.AddParameter("c6ij", 4, "Exchanger capital cost Function (FixCost + C6 & A ** (c7)   )")
			Dim c6isParam As GAMSParameter = _DB.AddParameter("c6is", 4, "Exchanger capital cost Function (FixCost + C6 & A ** (c7)   )")
			Dim c6rjParam As GAMSParameter = _DB.AddParameter("c6rj", 4, "Exchanger capital cost Function (FixCost + C6 & A ** (c7)   )")
			Dim c6rsParam As GAMSParameter = _DB.AddParameter("c6rs", 4, "Exchanger capital cost Function (FixCost + C6 & A ** (c7)   )")
			Dim c6ujParam As GAMSParameter = _DB.AddParameter("c6uj", 3, "Exchanger capital cost Function (FixCost + C6 & A ** (c7)   )")
			Dim c6usParam As GAMSParameter = _DB.AddParameter("c6us", 3, "Exchanger capital cost Function (FixCost + C6 & A ** (c7)   )")
			Dim c6uiParam As GAMSParameter = _DB.AddParameter("c6ui", 3, "Exchanger capital cost Function (FixCost + C6 & A ** (c7)   )")
			Dim c6urParam As GAMSParameter = _DB.AddParameter("c6ur", 3, "Exchanger capital cost Function (FixCost + C6 & A ** (c7)   )")

			Dim c7ijParam As GAMSParameter = _DB.AddParameter("c7ij", 4, "Exchanger capital cost Function (FixCost + C6 & A ** (c7)   )")
			Dim c7isParam As GAMSParameter = _DB.AddParameter("c7is", 4, "Exchanger capital cost Function (FixCost + C6 & A ** (c7)   )")
			Dim c7rjParam As GAMSParameter = _DB.AddParameter("c7rj", 4, "Exchanger capital cost Function (FixCost + C6 & A ** (c7)   )")
			Dim c7rsParam As GAMSParameter = _DB.AddParameter("c7rs", 4, "Exchanger capital cost Function (FixCost + C6 & A ** (c7)   )")
			Dim c7ujParam As GAMSParameter = _DB.AddParameter("c7uj", 3, "Exchanger capital cost Function (FixCost + C6 & A ** (c7)   )")
			Dim c7usParam As GAMSParameter = _DB.AddParameter("c7us", 3, "Exchanger capital cost Function (FixCost + C6 & A ** (c7)   )")
			Dim c7uiParam As GAMSParameter = _DB.AddParameter("c7ui", 3, "Exchanger capital cost Function (FixCost + C6 & A ** (c7)   )")
			Dim c7urParam As GAMSParameter = _DB.AddParameter("c7ur", 3, "Exchanger capital cost Function (FixCost + C6 & A ** (c7)   )")

			' When a unit has a valid OriginalArea, its FixCost is written as 0 instead of ParamA.
			' For trunk heaters and coolers c6 is also written as 0, so only the exponent term
			' remains from the cost model.
			Dim FixCostijParam As GAMSParameter = _DB.AddParameter("FixCostij", 4, "Exchanger capital cost Function (FixCost + C6 & A ** (c7)   )")
			Dim FixCostisParam As GAMSParameter = _DB.AddParameter("FixCostis", 4, "Exchanger capital cost Function (FixCost + C6 & A ** (c7)   )")
			Dim FixCostrjParam As GAMSParameter = _DB.AddParameter("FixCostrj", 4, "Exchanger capital cost Function (FixCost + C6 & A ** (c7)   )")
			Dim FixCostrsParam As GAMSParameter = _DB.AddParameter("FixCostrs", 4, "Exchanger capital cost Function (FixCost + C6 & A ** (c7)   )")
			Dim FixCostujParam As GAMSParameter = _DB.AddParameter("FixCostuj", 3, "Exchanger capital cost Function (FixCost + C6 & A ** (c7)   )")
			Dim FixCostusParam As GAMSParameter = _DB.AddParameter("FixCostus", 3, "Exchanger capital cost Function (FixCost + C6 & A ** (c7)   )")
			Dim FixCostuiParam As GAMSParameter = _DB.AddParameter("FixCostui", 3, "Exchanger capital cost Function (FixCost + C6 & A ** (c7)   )")
			Dim FixCosturParam As GAMSParameter = _DB.AddParameter("FixCostur", 3, "Exchanger capital cost Function (FixCost + C6 & A ** (c7)   )")


			' The limit scalars are always written from _NetworkCreator, in kW for heat loads.
			' Whether the model applies each limit is decided separately by the 0/1 par flags.
			Dim Investment_LimitParam As GAMSParameter = _DB.AddParameter("Investment_Limit", 0, "Insvestment limit")
			Dim Exist_Util_CostParam As GAMSParameter = _DB.AddParameter("Exist_Util_Cost", 0, "Existing utility cost")
			Dim Q_Hot_ExisParam As GAMSParameter = _DB.AddParameter("Q_Hot_Exis", 0, "Existing total hot utility")
			Dim Q_Cold_ExisParam As GAMSParameter = _DB.AddParameter("Q_Cold_Exis", 0, "Existing total cold utility")
			Dim min_HU_SavParam As GAMSParameter = _DB.AddParameter("min_HU_Sav", 0, "Minimum hot utility saving")
			Dim min_CU_SavParam As GAMSParameter = _DB.AddParameter("min_CU_Sav", 0, "Minimum cold utility saving")
			Dim max_PBPParam As GAMSParameter = _DB.AddParameter("max_PBP", 0, "Maximum allowable payback period")
			Dim QPUiExParam As GAMSParameter = _DB.AddParameter("QPUiEx", 2, "Existing load for the process unit")
			Dim QPUjExParam As GAMSParameter = _DB.AddParameter("QPUjEx", 2, "Existing load for the process unit")
			Dim QPUrExParam As GAMSParameter = _DB.AddParameter("QPUrEx", 2, "Existing load for the process unit")
			Dim QPUsExParam As GAMSParameter = _DB.AddParameter("QPUsEx", 2, "Existing load for the process unit")

			' Each par flag is written as 1 when the matching bit is set in RetrofitSpecifications
			' and as 0 otherwise. The parameter descriptions tie each flag to removing its
			' equation.
			Dim parInvParam As GAMSParameter = _DB.AddParameter("parInv", 0, "Parameter to remove investment limit equation if it was not needed")
			Dim parHParam As GAMSParameter = _DB.AddParameter("ParH", 0, "Parameter to remove minimum hot utility saving equation if it was not needed")
			Dim parCParam As GAMSParameter = _DB.AddParameter("ParC", 0, "Parameter to remove minimum cold utility saving equation if it was not needed")
			Dim parPBPParam As GAMSParameter = _DB.AddParameter("ParPBP", 0, "Parameter to remove maximum payback period equation if it was not needed")

			' The flexible temperature bounds are in kelvin. The o variants are always set from
			' TemperatureFlexibility, and the i variants are set from it only when
			' StreamInletIsLinked returns True, otherwise they are 0.
			Dim FTBioParam As GAMSParameter = _DB.AddParameter("FTBio", 1, "Bound on Flexible Tempereture")
			Dim FTBjoParam As GAMSParameter = _DB.AddParameter("FTBjo", 1, "Bound on Flexible Tempereture")
			Dim FTBiiParam As GAMSParameter = _DB.AddParameter("FTBii", 1, "Bound on Flexible Tempereture")
			Dim FTBjiParam As GAMSParameter = _DB.AddParameter("FTBji", 1, "Bound on Flexible Tempereture")

			' Only the flags chosen in the final Select Case receive a record (value 1). The other
			' scalars are left without any record.
			Dim x1Param As GAMSParameter = _DB.AddParameter("x1", 0, "Get Pinching Exchangers")
			Dim x2Param As GAMSParameter = _DB.AddParameter("x2", 0, "Thermodynamic optimization with no FT")
			Dim x3Param As GAMSParameter = _DB.AddParameter("x3", 0, "Thermodynamic optimization with FT")
			Dim x4Param As GAMSParameter = _DB.AddParameter("x4", 0, "Economic optimization with no FT")
			Dim x5Param As GAMSParameter = _DB.AddParameter("x5", 0, "Economic optimization with FT")
			Dim x6Param As GAMSParameter = _DB.AddParameter("x6", 0, "Thermodynamic split with no FT")
			Dim x7Param As GAMSParameter = _DB.AddParameter("x7", 0, "Thermodynamic split with FT")
			' Each x8 parameter marks with value 1 a (stream or branch, node) whose temperature is
			' pinned. The matching Thfx, Tcfx, Thrfx or Tcsfx parameter holds that temperature in
			' kelvin under the same key.
			Dim x8HotParam As GAMSParameter = _DB.AddParameter("x8h", 2, "Fix temperature on hot stream")
			Dim x8ColdParam As GAMSParameter = _DB.AddParameter("x8c", 2, "Fix temperature on cold stream")
			Dim x8RParam As GAMSParameter = _DB.AddParameter("x8r", 2, "Fix temperature on hot branch stream")
			Dim x8SParam As GAMSParameter = _DB.AddParameter("x8s", 2, "Fix temperature on cold branch stream")

			' These lists hold "GUID.node" strings for nodes whose pinned temperature has already
			' been written. A node is shared between the outlet of one unit and the inlet of the
			' next, so whichever unit is visited first writes its record and later writes for the
			' same key are skipped.
			Dim lstHot As New List(Of String)
			Dim lstCold As New List(Of String)
			Dim lstHotBranch As New List(Of String)
			Dim lstColdBranch As New List(Of String)


			Dim ThfxParam As GAMSParameter = _DB.AddParameter("Thfx", 2, "Fix temperature for hot stream")
			Dim TcfxParam As GAMSParameter = _DB.AddParameter("Tcfx", 2, "Fix temperature for cold stream")

			Dim ThrfxParam As GAMSParameter = _DB.AddParameter("Thrfx", 2, "Fix temperature for hot branch")
			Dim TcsfxParam As GAMSParameter = _DB.AddParameter("Tcsfx", 2, "Fix temperature for cold branch")

			' The whole-stream temperature and MCp parameters exist only for unsegmented networks.
			' They are the alternative to the per-segment TShmm/TThmm/cphs family.
			Dim TThParam As GAMSParameter = Nothing
			If Not ContainsSegmentation Then
				TThParam = _DB.AddParameter("TTh", 1, "target temperature for hot stream i")
			End If
			Dim TTcParam As GAMSParameter = Nothing
			If Not ContainsSegmentation Then
				TTcParam = _DB.AddParameter("TTc", 1, "target temperature for cold stream j")
			End If
			Dim TShParam As GAMSParameter = Nothing
			If Not ContainsSegmentation Then
				TShParam = _DB.AddParameter("TSh", 1, "source temperature for hot stream i")
			End If
			Dim TScParam As GAMSParameter = Nothing
			If Not ContainsSegmentation Then
				TScParam = _DB.AddParameter("TSc", 1, "source temperature for cold stream j")
			End If
			Dim cphParam As GAMSParameter = Nothing
			If Not ContainsSegmentation Then
				cphParam = _DB.AddParameter("cph", 1, "heat capacity flow rate of hot stream i")
			End If
			Dim cpcParam As GAMSParameter = Nothing
			If Not ContainsSegmentation Then
				cpcParam = _DB.AddParameter("cpc", 1, "heat capacity flow rate of cold stream j")
			End If

#End Region

#Region "POPULATE HOTCOLDSEGMENTSTREAMS"

			'Will be used to define the hot,cold and utility streams set, the stream i segments, nodes on a splitted streams set
			'And nodes on trunk

			Dim NodeIndex As Integer
			' These first-pass accumulators hold running maxima over all streams and branches.
			' They size the k, l, mm, nn, kk and ll label ranges.
			Dim IndexHotTrunk As Integer = 0
			Dim IndexColdTrunk As Integer = 0
			Dim MaxHotSeg As Integer = 0
			Dim MaxColdSeg As Integer = 0
			Dim NbreHotBranchNodes As Integer = 0
			Dim NbreColdBranchNodes As Integer = 0
			Dim NodeOnBranchcount As Integer

			' These lists are filled in the second pass and used only by the approach temperature
			' loops at the end.
			Dim hotIStrms As New List(Of PinchStream)
			Dim coldJStrms As New List(Of PinchStream)
			Dim uStrms As New List(Of PinchStream)

			' First pass: nothing is written to _DB here. It only measures node and segment counts
			' so the shared index sets can be filled before per-stream records refer to their
			' labels.
			For Each item As INetworkItem In _CurrentNetwork.NetworkItems.Values

				If TypeOf item Is StreamGroup Then


					Dim sg As StreamGroup = CType(item, StreamGroup)
					'DEVELOPEMENT DECISION:
					'ByPass streams are consisted independently and would not affect stream characteristics such as number of segments
					'or nodes. The program will loop through non bypass connected streams until it reaches to the end of the branch independently.
					'The loop does not stop if it reaches an end or a split because we are not interested in exchangers located after an end or 
					'a split
					Dim ss As Stream = _CurrentNetwork.FindFirstStream(sg.GUID)

					' The walk starts at the first stream of the group and advances one stream per
					' iteration. It ends when FindNextStreams returns an empty list.
					Dim lstStrms As New List(Of Stream) From {
						ss
					}
					NodeIndex = 0

					' Only element 0 of each FindNextStreams result is followed, so when a point
					' leads to several streams, just one of them is walked. The streams leaving
					' splits are counted separately through BranchNodesCount.
					While (lstStrms.Count > 0)

						'Make sure that is it is either a 
						If lstStrms(0).TrunkBranchOrBypass = TrunkBranchOrBypass.Trunk Then
							'Increase the count if:
							'1- Non bypass stream is connected to an active
							If _CurrentNetwork.IsStreamConnectedToIUnit(lstStrms(0)) Then
								' A trunk stream adds one node when it is connected to a unit or
								' ends at a splitting point. Any other trunk stream, and any
								' non-trunk stream, advances without counting. For example, a
								' trunk with an exchanger, then a cooler, then a plain outlet
								' stream counts 2 here, and with the outlet node added below
								' reaches 3.
								NodeIndex = NodeIndex + 1
								lstStrms = _CurrentNetwork.FindNextStreams(lstStrms(0))

								'2- Non bypass stream is connected a splitter
							ElseIf _CurrentNetwork.IsSplittingPoint(lstStrms(0).To) Then ' Make sure it is a VALID split
								NodeIndex = NodeIndex + 1
								lstStrms = _CurrentNetwork.FindNextStreams(lstStrms(0))
							Else
								lstStrms = _CurrentNetwork.FindNextStreams(lstStrms(0))
							End If
						Else
							' Streams that are not trunk streams are passed over without adding a
							' node, so branch and bypass pieces never change the trunk count.
							lstStrms = _CurrentNetwork.FindNextStreams(lstStrms(0))
						End If
					End While

					'Will count the last node representing the outlet tempurate of the stream
					NodeIndex = NodeIndex + 1

					' A stream is given at least two nodes, its inlet and its outlet, even when no
					' unit or split sits on its trunk. In that case the walk counts 0, the outlet
					' adds 1, and this raises the total to 2.
					If NodeIndex < 2 Then
						NodeIndex = 2
					End If

					' Only hot and cold groups contribute to the maxima, so groups of undefined
					' kind add nothing to any count.
					If CType(sg, PinchStream).IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot Then
						IndexHotTrunk = Math.Max(NodeIndex, IndexHotTrunk)
						'10/20/2017: Added the number of hot segment
						MaxHotSeg = Math.Max(MaxHotSeg, sg.Segments.Count)
					ElseIf CType(sg, PinchStream).IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Cold Then
						IndexColdTrunk = Math.Max(NodeIndex, IndexColdTrunk)
						'11/26/2017: Added the number of cold segment
						MaxColdSeg = Math.Max(MaxColdSeg, sg.Segments.Count)
					End If

				End If

				'07222023: Comment the following code and replace it with an implemented code. This code is causing a failure on a Split model crashing the app
				If TypeOf item Is StreamConnector AndAlso _CurrentNetwork.IsSplittingPoint(item.GUID) Then

					' For a splitting connector, the owning stream group is looked up by
					' StreamGroupId. TryGetValue leaves strmGrp as Nothing when the id is absent,
					' and such connectors are skipped.
					Dim strmConnector As StreamConnector = CType(item, StreamConnector)
					Dim strmGrp As StreamGroup = Nothing
					_CurrentNetwork.NetworkItems.TryGetValue(strmConnector.StreamGroupId, strmGrp)

					If strmGrp Is Nothing Then Continue For

					' Every stream leaving the connector is measured, including a continuing trunk
					' stream, and only the largest branch node count per hot or cold side is kept.
					Dim lstBranchesFromSplit As List(Of Stream) = _CurrentNetwork.FindStreamsByFromConnector(strmConnector.GUID)

					'07222024: Add a scenario where a splitter is connected to more than one branches

					If CType(strmGrp, PinchStream).IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot Then

						For Each elmt As Stream In lstBranchesFromSplit

							' BranchNodesCount supplies the node count for one branch. That count
							' later becomes the upper bound of skk/sjj and the value written to
							' lastsh/lastsc for the same branch.
							NodeOnBranchcount = BranchNodesCount(elmt)

							NbreHotBranchNodes = Math.Max(NbreHotBranchNodes, NodeOnBranchcount)

						Next

					ElseIf CType(strmGrp, PinchStream).IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Cold Then

						For Each elmt As Stream In lstBranchesFromSplit

							NodeOnBranchcount = BranchNodesCount(elmt)

							NbreColdBranchNodes = Math.Max(NbreColdBranchNodes, NodeOnBranchcount)

						Next
					End If


				End If

				'08072024: Add a scenario where a stream connector is a Merge 
				If TypeOf item Is StreamConnector AndAlso _CurrentNetwork.IsMergingPoint(item.GUID) Then

					Dim strmConnector As StreamConnector = CType(item, StreamConnector)
					Dim strmGrp As StreamGroup = Nothing
					_CurrentNetwork.NetworkItems.TryGetValue(strmConnector.StreamGroupId, strmGrp)

					If strmGrp Is Nothing Then Continue For

					' A merging connector is measured only when exactly one stream leaves it. Any
					' other count skips the connector for the rest of this iteration.
					Dim lstBranchesFromMerge As List(Of Stream) = _CurrentNetwork.FindStreamsByFromConnector(item.GUID)

					If lstBranchesFromMerge.Count <> 1 Then
						Continue For
					End If

					Dim itemStream = lstBranchesFromMerge(0)

					'Make sure that the connector connects a branch and a trunk
					If CType(strmGrp, PinchStream).IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot Then


						NodeOnBranchcount = BranchNodesCount(itemStream)

						NbreHotBranchNodes = Math.Max(NbreHotBranchNodes, NodeOnBranchcount)

					ElseIf CType(strmGrp, PinchStream).IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Cold Then


						NodeOnBranchcount = BranchNodesCount(itemStream)

						NbreColdBranchNodes = Math.Max(NbreColdBranchNodes, NodeOnBranchcount)

					End If


				End If

			Next

#End Region

			' The shared node labels "1".."N" are written once per side from the first-pass
			' maxima. Per-stream node sets in the second pass use only labels from these ranges.
			For i As Integer = 1 To IndexHotTrunk

				KSet.AddRecord({i.ToString})

			Next

			For j As Integer = 1 To IndexColdTrunk

				LSet.AddRecord({j.ToString})

			Next

			' Segment labels are added only for segmented networks, matching the conditional
			' creation of MMSet and NNSet.
			If ContainsSegmentation Then

				For i As Integer = 1 To MaxHotSeg

					MMSet.AddRecord({i.ToString})

				Next

				For j As Integer = 1 To MaxColdSeg

					NNSet.AddRecord({j.ToString})

				Next
			End If

			' The branch node labels are written from the branch maxima. If the network has no
			' splits, kk and ll stay empty.
			For i As Integer = 1 To NbreHotBranchNodes

				KKSet.AddRecord({i.ToString})

			Next

			For j As Integer = 1 To NbreColdBranchNodes

				LLSet.AddRecord({j.ToString})

			Next

#Region "POPULATE HOT AND COLD STREAM SET AND TEMPERATURES"

			'Find existing heat exchangers and utilities
			Dim RootNetwork As ADesignNetwork = _NetworkCreator.GetRootNetworkFct.Invoke(_CurrentNetwork)
			' The root network supplies the reference stream temperatures used in the second pass.
			' The immediate parent supplies the existing utility figures written below.
			Dim ImmediateParentNetwork As ADesignNetwork = _NetworkCreator.GetImmediateParent(_CurrentNetwork)

			' This comparison result for the root network is computed but not written to any
			' symbol.
			If Not IsNothing(RootNetwork) Then

				Dim existsCU As DesignComparisonsResults = RootNetwork.DesignComparisonsTool.CalculateResults()

			End If

			Dim existsCUImmediateParent As DesignComparisonsResults

			' The existing utility cost and the hot and cold utility loads in kW come from the
			' immediate parent's comparison results. When there is no immediate parent, these
			' three scalars get no record at all.
			If Not IsNothing(ImmediateParentNetwork) Then

				existsCUImmediateParent = ImmediateParentNetwork.DesignComparisonsTool.CalculateResults()
				'12/07/2016 Put the value of the existing operating cost
				Exist_Util_CostParam.AddRecord({}).Value = Convert.ToDouble(existsCUImmediateParent.UtilityCost)
				Q_Hot_ExisParam.AddRecord({}).Value = Convert.ToDouble(existsCUImmediateParent.HotUtility.Value(Units.HeatLoad.Unit.KiloWatt))
				Q_Cold_ExisParam.AddRecord({}).Value = Convert.ToDouble(existsCUImmediateParent.ColdUtility.Value(Units.HeatLoad.Unit.KiloWatt))

			End If

			' These limits are written whether or not their constraint is enabled. Their par flag
			' below decides whether each limit is used.
			max_PBPParam.AddRecord({}).Value = Convert.ToDouble(_NetworkCreator.MaximumPaybackPeriod)
			min_CU_SavParam.AddRecord({}).Value = Convert.ToDouble(_NetworkCreator.MinimumColdUtilitySaving.Value(Units.HeatLoad.Unit.KiloWatt))
			min_HU_SavParam.AddRecord({}).Value = Convert.ToDouble(_NetworkCreator.MinimumHotUtilitySaving.Value(Units.HeatLoad.Unit.KiloWatt))
			Investment_LimitParam.AddRecord({}).Value = Convert.ToDouble(_NetworkCreator.MaximumInvestments)

			' RetrofitSpecifications is tested bit by bit with And, so several specifications can
			' be active at once and each flag is set independently of the others.
			If (_NetworkCreator.RetrofitSpecifications And RetrofitSpecifications.MaximumInvestment) = RetrofitSpecifications.MaximumInvestment Then
				parInvParam.AddRecord({}).Value = 1
			Else
				parInvParam.AddRecord({}).Value = 0
			End If

			If (_NetworkCreator.RetrofitSpecifications And RetrofitSpecifications.MinimumHotUtilitySaving) = RetrofitSpecifications.MinimumHotUtilitySaving Then
				parHParam.AddRecord({}).Value = 1
			Else
				parHParam.AddRecord({}).Value = 0
			End If

			If (_NetworkCreator.RetrofitSpecifications And RetrofitSpecifications.MinimumColdUtilitySaving) = RetrofitSpecifications.MinimumColdUtilitySaving Then
				parCParam.AddRecord({}).Value = 1
			Else
				parCParam.AddRecord({}).Value = 0
			End If

			If (_NetworkCreator.RetrofitSpecifications And RetrofitSpecifications.MaximumPaybackPeriod) = RetrofitSpecifications.MaximumPaybackPeriod Then
				parPBPParam.AddRecord({}).Value = 1
			Else
				parPBPParam.AddRecord({}).Value = 0
			End If


			' The annualization factor is taken from the current network's economics tool and
			' written as a scalar.
			sigmaParam.AddRecord({}).Value = Convert.ToDouble(_CurrentNetwork.EconomicsTool.AnnualizationFactor)
			' The synthetic utility "1" is added before the real utility GUIDs. Environment
			' connectors in the trunk walk use it as their utility key in c, Acex, FixCostui, c6ui
			' and c7ui.
			USet.AddRecord({"1"})

			' The synthetic utility "1" gets a heat transfer coefficient of 1. Real utilities
			' receive their own Htc later in the utility block.
			huParam.AddRecord({"1"}).Value = 1
			' Second pass: every network item is checked against each item kind in turn. The
			' checks are separate If blocks rather than an If/ElseIf chain, so an item can enter
			' more than one block, for example a connector that is both splitting and merging.
			For Each item As INetworkItem In _CurrentNetwork.NetworkItems.Values

				If TypeOf item Is StreamGroup Then

					Dim sg As StreamGroup = CType(item, StreamGroup)
					' Supply and target temperatures, and the segment data below, come from the
					' root network's copy of this stream group, or from this stream group when
					' there is no root network. MCp, htc, flexibility and the
					' segment count come from the current network. The root network must hold
					' every stream group of the current one under the same GUID, and with the same
					' number of segments.
					Dim sgImmediateParent As StreamGroup = If(RootNetwork Is Nothing, sg, CType(RootNetwork.NetworkItems(item.GUID), StreamGroup))

					If CType(sg, PinchStream).IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot Then

						' Temperature flexibility is written in kelvin as a temperature
						' difference. The outlet bound is always present, while the inlet bound is
						' nonzero only for streams whose inlet is linked.
						FTBioParam.AddRecord({sg.GUID.ToString}).Value = sg.TemperatureFlexibility.Value(Units.DeltaTemperature.Unit.Kelvin)

						If StreamInletIsLinked(sg) Then
							FTBiiParam.AddRecord({sg.GUID.ToString}).Value = sg.TemperatureFlexibility.Value(Units.DeltaTemperature.Unit.Kelvin)
						Else
							FTBiiParam.AddRecord({sg.GUID.ToString}).Value = 0
						End If

						' Without segmentation, each stream gets a single supply and target
						' temperature in kelvin and a single MCp in kW/°C. The temperatures come
						' from sgImmediateParent, while the MCp comes from the current network's
						' own group.
						If Not ContainsSegmentation Then
							TShParam.AddRecord({sg.GUID.ToString}).Value = sgImmediateParent.InitialTemperature.Value(Units.Temperature.Unit.Kelvin)
							TThParam.AddRecord({sg.GUID.ToString}).Value = sgImmediateParent.FinalTemperature.Value(Units.Temperature.Unit.Kelvin)

							cphParam.AddRecord({sg.GUID.ToString}).Value = sg.MCp.Value(Units.HeatCapacityFlowRate.Unit.KiloWattPerCelsius)
						End If

					Else

						FTBjoParam.AddRecord({sg.GUID.ToString}).Value = sg.TemperatureFlexibility.Value(Units.DeltaTemperature.Unit.Kelvin)

						If StreamInletIsLinked(sg) Then
							FTBjiParam.AddRecord({sg.GUID.ToString}).Value = sg.TemperatureFlexibility.Value(Units.DeltaTemperature.Unit.Kelvin)
						Else
							FTBjiParam.AddRecord({sg.GUID.ToString}).Value = 0
						End If

						If Not ContainsSegmentation Then
							TScParam.AddRecord({sg.GUID.ToString}).Value = sgImmediateParent.InitialTemperature.Value(Units.Temperature.Unit.Kelvin)
							TTcParam.AddRecord({sg.GUID.ToString}).Value = sgImmediateParent.FinalTemperature.Value(Units.Temperature.Unit.Kelvin)
							cpcParam.AddRecord({sg.GUID.ToString}).Value = sg.MCp.Value(Units.HeatCapacityFlowRate.Unit.KiloWattPerCelsius)
						End If
					End If


					' This walk repeats the first pass's counting rules exactly, so node numbers
					' written here agree with the label ranges already written to k and l. Along
					' the way it also records units and splits at their node numbers.
					Dim firstStrm As Stream = _CurrentNetwork.FindFirstStream(sg.GUID)
					Dim lstStrms As New List(Of Stream) From {
						firstStrm
					}
					NodeIndex = 0

					While (lstStrms.Count > 0)

						'Make sure that is it is either a 
						If lstStrms(0).TrunkBranchOrBypass = TrunkBranchOrBypass.Trunk Then
							'Increase the count if:
							'1- Non bypass stream is connected to an active
							If _CurrentNetwork.IsStreamConnectedToIUnit(lstStrms(0)) Then
								NodeIndex = NodeIndex + 1
								' The area for the unit at this node comes from previously stored
								' IExchangerAreas in m², or stays 0. A unit at node n spans node n
								' (its inlet) to node n+1 (its outlet).
								Dim EnerCon As IUnit = FindIUnitByStream(lstStrms(0))
								Dim sArea As Decimal = 0
								If EnerCon IsNot Nothing Then

									'Get the value of the area if a design has already been performed earlier
									If _NetworkCreator.IExchangerAreas.ContainsKey(EnerCon.GUID) Then
										sArea = _NetworkCreator.IExchangerAreas(EnerCon.GUID).Value(Units.Surface.Unit.SquareMetre)
									End If

								End If

								' A trunk cooler is recorded as a cold utility match keyed (its
								' utility stream id, stream group GUID, node), with its area and
								' cost coefficients under the same key.
								If TypeOf EnerCon Is Cooler Then

									Dim clrlr As Cooler = CType(EnerCon, Cooler)
									Dim iecc As CapitalCost = _CurrentNetwork.EconomicsTool.GetIExchangerCapitalCost(clrlr)

									ExcCU.AddRecord({clrlr.UtilityStreamId.ToString(), sg.GUID.ToString(), NodeIndex.ToString()})

									' Only real coolers enter cr. Environment connectors, handled
									' below, go into c but not into cr.
									ExcCUEnv.AddRecord({clrlr.UtilityStreamId.ToString(), sg.GUID.ToString(), NodeIndex.ToString()})
									AcexParam.AddRecord({clrlr.UtilityStreamId.ToString(), sg.GUID.ToString(), NodeIndex.ToString()}).Value = sArea

									'11/10/2016 We need to specify the area value beforhand if a heat exchanger is being modified
									'01/29/2017: Let the program calculate the area initially then freeze the value afterwards that way
									'The user can alter the value if it is not satisfying
									If Units.UnitUtil.IsValidNumber(clrlr.OriginalArea) Then
										' A valid OriginalArea makes the fixed charge 0. Otherwise
										' ParamA from the capital cost model is used.
										FixCostuiParam.AddRecord({clrlr.UtilityStreamId.ToString(), sg.GUID.ToString(), NodeIndex.ToString()}).Value = 0
									Else
										FixCostuiParam.AddRecord({clrlr.UtilityStreamId.ToString(), sg.GUID.ToString(), NodeIndex.ToString()}).Value = iecc.ParamA
									End If

									' c6ui is written only when ParamB exists, in $/m², and it is
									' 0 for units with a valid OriginalArea. c7ui always receives
									' ParamC whenever a cost model is returned.
									If iecc IsNot Nothing Then

										If iecc.ParamB IsNot Nothing Then
											If Units.UnitUtil.IsValidNumber(clrlr.OriginalArea) Then
												c6uiParam.AddRecord({clrlr.UtilityStreamId.ToString(), sg.GUID.ToString(), NodeIndex.ToString()}).Value = 0
											Else
												c6uiParam.AddRecord({clrlr.UtilityStreamId.ToString(), sg.GUID.ToString(), NodeIndex.ToString()}).Value = iecc.ParamB.Value(Units.SurfaceCost.Unit.DollarPerSquareMetre)
											End If
										End If

										c7uiParam.AddRecord({clrlr.UtilityStreamId.ToString(), sg.GUID.ToString(), NodeIndex.ToString()}).Value = iecc.ParamC
									End If

								ElseIf TypeOf EnerCon Is Heater Then

									' A trunk heater mirrors the cooler case with the hot utility
									' symbols h, Ahex, FixCostuj, c6uj and c7uj. It has no
									' counterpart to cr.
									Dim htr As Heater = CType(EnerCon, Heater)
									Dim iech As CapitalCost = _CurrentNetwork.EconomicsTool.GetIExchangerCapitalCost(htr)

									ExcHU.AddRecord({htr.UtilityStreamId.ToString(), sg.GUID.ToString(), NodeIndex.ToString()})
									AhexParam.AddRecord({htr.UtilityStreamId.ToString(), sg.GUID.ToString(), NodeIndex.ToString()}).Value = sArea

									If Units.UnitUtil.IsValidNumber(htr.OriginalArea) Then
										FixCostujParam.AddRecord({htr.UtilityStreamId.ToString(), sg.GUID.ToString(), NodeIndex.ToString()}).Value = 0
									Else
										FixCostujParam.AddRecord({htr.UtilityStreamId.ToString(), sg.GUID.ToString(), NodeIndex.ToString()}).Value = iech.ParamA
									End If

									If iech IsNot Nothing Then

										If iech.ParamB IsNot Nothing Then
											If Units.UnitUtil.IsValidNumber(htr.OriginalArea) Then
												c6ujParam.AddRecord({htr.UtilityStreamId.ToString(), sg.GUID.ToString(), NodeIndex.ToString()}).Value = 0
											Else
												c6ujParam.AddRecord({htr.UtilityStreamId.ToString(), sg.GUID.ToString(), NodeIndex.ToString()}).Value = iech.ParamB.Value(Units.SurfaceCost.Unit.DollarPerSquareMetre)
											End If
										End If

										c7ujParam.AddRecord({htr.UtilityStreamId.ToString(), sg.GUID.ToString(), NodeIndex.ToString()}).Value = iech.ParamC
									End If

								ElseIf TypeOf EnerCon Is EnvironmentConnector Then

									' An environment connector is keyed under utility "1" with
									' area 1, fixed cost 0, c6 0 and c7 1. Its capital cost
									' FixCost + c6·A^c7 therefore evaluates to 0 + 0·1^1 = 0.
									Dim envCon As EnvironmentConnector = CType(EnerCon, EnvironmentConnector)
									Dim ieCON As CapitalCost = _CurrentNetwork.EconomicsTool.GetIExchangerCapitalCost(envCon)

									ExcCU.AddRecord({"1", sg.GUID.ToString(), NodeIndex.ToString()})
									AcexParam.AddRecord({"1", sg.GUID.ToString(), NodeIndex.ToString()}).Value = 1
									FixCostuiParam.AddRecord({"1", sg.GUID.ToString(), NodeIndex.ToString()}).Value = 0
									c6uiParam.AddRecord({"1", sg.GUID.ToString(), NodeIndex.ToString()}).Value = 0
									c7uiParam.AddRecord({"1", sg.GUID.ToString(), NodeIndex.ToString()}).Value = 1

								ElseIf TypeOf EnerCon Is EnergyConnector Then

									' For an energy connector on the trunk, its calculator is run
									' first so that Duty is current. The duty is then written in
									' kW to QPUiEx or QPUjEx under (stream group GUID, node), next
									' to the PUi/PUj membership record.
									Dim EnConn As EnergyConnector = CType(EnerCon, EnergyConnector)
									Dim hecc As EnergyEditorCalculator = CType(_CurrentNetwork.FindUnknownsCalculatorByIUnitId(EnerCon.GUID), EnergyEditorCalculator)
									hecc.CalculateUnknowns()

									If CType(sg, PinchStream).IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot Then

										PUiSet.AddRecord({sg.GUID.ToString(), NodeIndex.ToString()})
										QPUiExParam.AddRecord({sg.GUID.ToString(), NodeIndex.ToString()}).Value = Convert.ToDouble(hecc.Duty.Value(Units.HeatLoad.Unit.KiloWatt))

									ElseIf CType(sg, PinchStream).IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Cold Then

										PUjSet.AddRecord({sg.GUID.ToString(), NodeIndex.ToString()})
										QPUjExParam.AddRecord({sg.GUID.ToString(), NodeIndex.ToString()}).Value = Convert.ToDouble(hecc.Duty.Value(Units.HeatLoad.Unit.KiloWatt))

									End If

								End If
								' After a unit is handled, the walk advances to the first
								' following stream, as in the first pass.
								lstStrms = _CurrentNetwork.FindNextStreams(lstStrms(0))
								'Make sure that it is a VALID split
							ElseIf _CurrentNetwork.IsSplittingPoint(lstStrms(0).To) Then
								' A splitting point takes a node of its own. For example, with an
								' exchanger at node 1 and then a split, the split is recorded in
								' HSPLIT as node 2 and the outlet becomes node 3.
								NodeIndex = NodeIndex + 1
								lstStrms = _CurrentNetwork.FindNextStreams(lstStrms(0))
								'Find the split stream in which a branch is being spit from it
								If CType(sg, PinchStream).IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot Then

									HSplitSet.AddRecord({sg.GUID.ToString(), NodeIndex.ToString()})
								ElseIf CType(sg, PinchStream).IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Cold Then

									CSplitSet.AddRecord({sg.GUID.ToString(), NodeIndex.ToString()})
								End If
							Else
								' Trunk streams with neither a unit nor a split advance without
								' creating a node or any record.
								lstStrms = _CurrentNetwork.FindNextStreams(lstStrms(0))
							End If
						Else
							lstStrms = _CurrentNetwork.FindNextStreams(lstStrms(0))
						End If
					End While

					'Will count the last node representing the outlet tempurate of the stream
					NodeIndex = NodeIndex + 1

					' The outlet node is added and the minimum of two nodes is applied, exactly as
					' in the first pass. The node count per stream therefore matches the k/l
					' sizing.
					If NodeIndex < 2 Then
						NodeIndex = 2
					End If

					If CType(sg, PinchStream).IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot Then

						' A hot stream enters both i and ii, and is also queued in hotIStrms for
						' the approach temperature loops at the end.
						ISet.AddRecord({sg.GUID.ToString()})
						IISet.AddRecord({sg.GUID.ToString()})
						hotIStrms.Add(CType(sg, PinchStream))

						'Make sure to account for the hotStreams ending with a splitter
						IndexHotTrunk = Math.Max(NodeIndex, IndexHotTrunk)

						'10/20/2017: Added the number of hot segment
						MaxHotSeg = Math.Max(MaxHotSeg, sg.Segments.Count)

						firstkSet.AddRecord({sg.GUID.ToString(), "1"})

						'Set the hot segments
						If ContainsSegmentation Then
							'10/26/2017: Find the first node on each stream
							firstimmSet.AddRecord({sg.GUID.ToString(), "1"})
							'11/25/2017: Find the last node on each stream
							lastimmSet.AddRecord({sg.GUID.ToString(), sg.Segments.Count.ToString()})
						End If

						'06/06/2017: HTC value for a PF is different from ML
						hhParam.AddRecord({sg.GUID.ToString()}).Value = Convert.ToDouble(CType(sg, PinchStream).Htc.Value(Units.HeatTransferCoefficient.Unit.KiloWattSquareMetreCelsius))

						' For n nodes, sk receives 1..n and spk receives 1..n-1. For example, with
						' n = 3, sk gets 1, 2, 3 and spk gets 1, 2.
						For i As Integer = 1 To NodeIndex

							skSet.AddRecord({sg.GUID.ToString(), i.ToString()})
							If Not i = NodeIndex Then

								'Everything but the last node
								spkSet.AddRecord({sg.GUID.ToString(), i.ToString()})

							End If
						Next

						If ContainsSegmentation Then
							' Segment temperatures in kelvin and MCp in kW/°C are written from the
							' reference group's segment m - 1. Every segment but the last also
							' enters smmp.
							For m As Integer = 1 To sg.Segments.Count

								smmSet.AddRecord({sg.GUID.ToString(), m.ToString()})
								TShmmParam.AddRecord({sg.GUID.ToString(), m.ToString()}).Value = sgImmediateParent.Segments(m - 1).InitialTemperature.Value(Units.Temperature.Unit.Kelvin)
								TThmmParam.AddRecord({sg.GUID.ToString(), m.ToString()}).Value = sgImmediateParent.Segments(m - 1).FinalTemperature.Value(Units.Temperature.Unit.Kelvin)
								cphsParam.AddRecord({sg.GUID.ToString(), m.ToString()}).Value = sgImmediateParent.Segments(m - 1).MCp.Value(Units.HeatCapacityFlowRate.Unit.KiloWattPerCelsius)

								'Everything but the last segment
								If Not m = sg.Segments.Count Then
									smmpSet.AddRecord({sg.GUID.ToString(), m.ToString()})
								End If
							Next
						End If

						' lasth holds the final node, which is the stream's outlet and equals the
						' n used in the loop above.
						lasthSet.AddRecord({sg.GUID.ToString(), NodeIndex.ToString()})

					ElseIf CType(sg, PinchStream).IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Cold Then

						'11/08/2016 ADD THE COLD STREAM AND TEMPERATURE DATA

						JSet.AddRecord({sg.GUID.ToString()})
						' A cold stream enters both j and jj and is queued in coldJStrms. The
						' node, segment and last-node records below mirror the hot case with the
						' cold symbols.
						JJSet.AddRecord({sg.GUID.ToString()})
						coldJStrms.Add(CType(sg, PinchStream))

						IndexColdTrunk = Math.Max(NodeIndex, IndexColdTrunk)


						'11/26/2017: Add the number of cold segment
						MaxColdSeg = Math.Max(MaxColdSeg, sg.Segments.Count)

						firstlSet.AddRecord({sg.GUID.ToString(), "1"})

						'11/26/2017: Set the cold segments
						If ContainsSegmentation Then
							'11/26/2017: Find the first node on each stream
							firstjnnSet.AddRecord({sg.GUID.ToString(), "1"})
							'11/26/2017: Find the last node on each stream
							lastjnnSet.AddRecord({sg.GUID.ToString(), sg.Segments.Count.ToString()})
						End If

						hcParam.AddRecord({sg.GUID.ToString()}).Value = Convert.ToDouble(CType(sg, PinchStream).Htc.Value(Units.HeatTransferCoefficient.Unit.KiloWattSquareMetreCelsius))

						' For n nodes, sj receives 1..n and spj receives 1..n-1. lastc then
						' receives n.
						For i As Integer = 1 To NodeIndex
							sjSet.AddRecord({sg.GUID.ToString(), i.ToString()})
							If Not i = NodeIndex Then

								'Everything but the last node
								spjSet.AddRecord({sg.GUID.ToString(), i.ToString()})

							End If
						Next

						If ContainsSegmentation Then
							For n As Integer = 1 To sg.Segments.Count
								snnSet.AddRecord({sg.GUID.ToString(), n.ToString()})
								TScnnParam.AddRecord({sg.GUID.ToString(), n.ToString()}).Value = sgImmediateParent.Segments(n - 1).InitialTemperature.Value(Units.Temperature.Unit.Kelvin)
								TTcnnParam.AddRecord({sg.GUID.ToString(), n.ToString()}).Value = sgImmediateParent.Segments(n - 1).FinalTemperature.Value(Units.Temperature.Unit.Kelvin)
								cpcsParam.AddRecord({sg.GUID.ToString(), n.ToString()}).Value = sgImmediateParent.Segments(n - 1).MCp.Value(Units.HeatCapacityFlowRate.Unit.KiloWattPerCelsius)

								'Everything but the last segment
								If Not n = sg.Segments.Count Then
									snnpSet.AddRecord({sg.GUID.ToString(), n.ToString()})
								End If
							Next
						End If

						lastcSet.AddRecord({sg.GUID.ToString(), NodeIndex.ToString()})

					End If


				End If

				'08072024: Add a scenario where a stream connector is a Merge 
				If TypeOf item Is StreamConnector AndAlso (_CurrentNetwork.IsSplittingPoint(item.GUID) Or _CurrentNetwork.IsMergingPoint(item.GUID)) Then

					' Branch data is built from connectors that split or merge. Every stream
					' leaving such a connector that is not a trunk stream becomes one hot branch
					' (r) or cold branch (s), keyed by its own GUID and tied to the group named by
					' the connector's StreamGroupId.
					Dim strmConnector As StreamConnector = CType(item, StreamConnector)
					Dim strmGrp As StreamGroup = Nothing
					_CurrentNetwork.NetworkItems.TryGetValue(strmConnector.StreamGroupId, strmGrp)

					If strmGrp Is Nothing Then Continue For

					Dim lstBranchesFromSplit As List(Of Stream) = _CurrentNetwork.FindStreamsByFromConnector(strmConnector.GUID)

					'07222024: Add a scenario where a splitter is connected to more than one branches
					If CType(strmGrp, PinchStream).IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot Then

						For Each elmt As Stream In lstBranchesFromSplit

							' The continuing trunk stream at a split is skipped, so only side
							' branches become r or s elements.
							If elmt.TrunkBranchOrBypass = TrunkBranchOrBypass.Trunk Then Continue For

							RSet.AddRecord({elmt.GUID.ToString})
							RRSet.AddRecord({elmt.GUID.ToString})
							OrgStRSet.AddRecord({elmt.GUID.ToString(), strmGrp.GUID.ToString()})
							' A branch inherits its stream group's heat transfer coefficient in
							' kW/(m²·°C).
							hhrParam.AddRecord({elmt.GUID.ToString()}).Value = Convert.ToDouble(strmGrp.Htc.Value(Units.HeatTransferCoefficient.Unit.KiloWattSquareMetreCelsius))

							'07/21/2016 Make sure that we only include existing branches in retrofit
							'Create the r set
							ContainsSplit = True
							' Finding any branch sets ContainsSplit, which makes the final switch
							' choose the split variants of the model flags.
							If Not elmt.WasRetrofitted Then
								reSet.AddRecord({elmt.GUID.ToString})
							Else
								rnSet.AddRecord({elmt.GUID.ToString})
							End If

							' Branches for which IsBranchConnectToTrunk returns False are
							' additionally listed in rb.
							If Not IsBranchConnectToTrunk(elmt) Then
								rbSet.AddRecord({elmt.GUID.ToString})
							End If

							' The branch's attachment point on the trunk is taken from
							' GetBranchNodePositionOnTrunk. Both HBR and HBR2 receive the same
							' (group, node, branch) triple.
							Dim nodePos As Integer = GetBranchNodePositionOnTrunk(elmt, strmGrp)

							HBRSet.AddRecord({strmGrp.GUID.ToString(), nodePos.ToString(), elmt.GUID.ToString()})
							HBR2Set.AddRecord({strmGrp.GUID.ToString(), nodePos.ToString(), elmt.GUID.ToString()})
							' The branch's own node count drives skk and spkk and the lastsh
							' value. The running maximum is also updated, although kk was already
							' filled from the first pass.
							NodeOnBranchcount = BranchNodesCount(elmt)
							NbreHotBranchNodes = Math.Max(NbreHotBranchNodes, NodeOnBranchcount)

							'Add the first node
							firstkkSet.AddRecord({elmt.GUID.ToString(), "1"})
							lastSet.AddRecord({elmt.GUID.ToString(), NodeOnBranchcount.ToString()})

							' For a branch with n nodes, skk receives 1..n and spkk receives
							' 1..n-1. For example, with n = 2, skk gets 1, 2 and spkk gets only 1.
							For m As Integer = 1 To NodeOnBranchcount
								skkSet.AddRecord({elmt.GUID.ToString(), m.ToString()})
								If Not m = NodeOnBranchcount Then
									spkkSet.AddRecord({elmt.GUID.ToString(), m.ToString()})
								End If
							Next

							'10/26/2017 MAKE SURE THAT THE SMMR SET IS ESTABLISHED
							If ContainsSegmentation Then
								'10/26/2017: Find the first node on each stream
								firstrmmSet.AddRecord({elmt.GUID.ToString(), "1"})
								'11/25/2017: Find the last node on each stream
								lastmmrSet.AddRecord({elmt.GUID.ToString(), strmGrp.Segments.Count.ToString()})

								' Branch segment records use the owning group's segment count. For
								' a group with 3 segments, smmr gets 1, 2, 3, smmpr gets 1, 2, and
								' lastmmr gets 3.
								For m As Integer = 1 To strmGrp.Segments.Count
									smmrSet.AddRecord({elmt.GUID.ToString(), m.ToString()})
									If Not m = strmGrp.Segments.Count Then
										smmprSet.AddRecord({elmt.GUID.ToString(), m.ToString()})
									End If
								Next

							End If
							' Each stream returned by FindNextBranches for this branch becomes an
							' HBYP pair (next, branch). The same pair receives a bypass fraction
							' in Fhbyp.
							Dim NextRBranches As List(Of Stream) = FindNextBranches(elmt)

							For Each itrt As Stream In NextRBranches

								HBypSet.AddRecord({itrt.GUID.ToString(), elmt.GUID.ToString()})

								' When the branch has a valid ratio and a single successor, the
								' pair gets the branch's own ratio / 100. With several successors,
								' each pair gets that successor's ratio / 100. For example,
								' successors at 25 and 15 give 0.25 and 0.15. When the branch
								' ratio is not a valid number, the successor's ratio is passed
								' through without dividing.
								If IsValidNumber(elmt.AbsoluteSplitRatio) Then
									If NextRBranches.Count = 1 Then
										FhbypParam.AddRecord({itrt.GUID.ToString(), elmt.GUID.ToString()}).Value = Convert.ToDouble(Decimal.Divide(elmt.AbsoluteSplitRatio, 100))
									Else
										FhbypParam.AddRecord({itrt.GUID.ToString(), elmt.GUID.ToString()}).Value = Convert.ToDouble(Decimal.Divide(itrt.AbsoluteSplitRatio, 100))
									End If
								Else
									FhbypParam.AddRecord({itrt.GUID.ToString(), elmt.GUID.ToString()}).Value = Convert.ToDouble(itrt.AbsoluteSplitRatio)
								End If

							Next
							'Determine the absolute split ratio

							Dim PrevNodes As List(Of Stream) = _CurrentNetwork.FindPreviousStreams(elmt)
							' Only the first previous stream is inspected. A branch fed directly
							' from the trunk gets its ratio / 100 as Fhin (for example, 40 gives
							' 0.4), while a branch fed from another branch gets 0.
							If PrevNodes(0).TrunkBranchOrBypass = TrunkBranchOrBypass.Trunk Then
								If IsValidNumber(elmt.AbsoluteSplitRatio) Then
									FhinParam.AddRecord({elmt.GUID.ToString()}).Value = Convert.ToDouble(Decimal.Divide(elmt.AbsoluteSplitRatio, 100))
								Else
									FhinParam.AddRecord({elmt.GUID.ToString()}).Value = Convert.ToDouble(elmt.AbsoluteSplitRatio)
								End If
							Else
								FhinParam.AddRecord({elmt.GUID.ToString()}).Value = 0
							End If

						Next

					ElseIf CType(strmGrp, PinchStream).IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Cold Then

						For Each elmt As Stream In lstBranchesFromSplit


							' The cold branch loop mirrors the hot one with the s, Ss, OrgStS,
							' hcs, se/sn, sb, CBR/CBR2, sjj/spjj, lastsc, snns/snnps, CBYP/Fcbyp
							' and Fcin symbols.
							If elmt.TrunkBranchOrBypass = TrunkBranchOrBypass.Trunk Then Continue For


							SSet.AddRecord({elmt.GUID.ToString})
							SSSet.AddRecord({elmt.GUID.ToString})
							OrgStSSet.AddRecord({elmt.GUID.ToString(), strmGrp.GUID.ToString()})

							hcsParam.AddRecord({elmt.GUID.ToString}).Value = Convert.ToDouble(strmGrp.Htc.Value(Units.HeatTransferCoefficient.Unit.KiloWattSquareMetreCelsius))


							ContainsSplit = True
							If Not elmt.WasRetrofitted Then
								seSet.AddRecord({elmt.GUID.ToString})
							Else
								snSet.AddRecord({elmt.GUID.ToString})
							End If

							If Not IsBranchConnectToTrunk(elmt) Then
								sbSet.AddRecord({elmt.GUID.ToString})
							End If

							Dim nodePos As Integer = GetBranchNodePositionOnTrunk(elmt, strmGrp)
							CBRSet.AddRecord({strmGrp.GUID.ToString(), nodePos.ToString(), elmt.GUID.ToString()})
							CBR2Set.AddRecord({strmGrp.GUID.ToString(), nodePos.ToString(), elmt.GUID.ToString()})

							NodeOnBranchcount = BranchNodesCount(elmt)
							NbreColdBranchNodes = Math.Max(NbreColdBranchNodes, NodeOnBranchcount)

							firstllSet.AddRecord({elmt.GUID.ToString(), "1"})
							lastscSet.AddRecord({elmt.GUID.ToString(), NodeOnBranchcount.ToString()})

							For n As Integer = 1 To NodeOnBranchcount
								sjjSet.AddRecord({elmt.GUID.ToString(), n.ToString()})
								If Not n = NodeOnBranchcount Then
									spjjSet.AddRecord({elmt.GUID.ToString(), n.ToString()})
								End If
							Next

							'10/26/2017 MAKE SURE THAT THE SNNR SET IS ESTABLISHED
							If ContainsSegmentation Then
								'10/26/2017: Find the first node on each stream
								firstsnnSet.AddRecord({elmt.GUID.ToString(), "1"})
								'11/25/2017: Find the last node on each stream
								lastnnsSet.AddRecord({elmt.GUID.ToString(), strmGrp.Segments.Count.ToString()})

								For n As Integer = 1 To strmGrp.Segments.Count
									snnsSet.AddRecord({elmt.GUID.ToString(), n.ToString()})
									If Not n = strmGrp.Segments.Count Then
										snnpsSet.AddRecord({elmt.GUID.ToString(), n.ToString()})
									End If
								Next

							End If


							' The bypass fraction rules are the same as for hot branches. A valid
							' branch ratio with one successor uses the branch ratio / 100, with
							' several successors each successor's ratio / 100 is used, and
							' otherwise the successor's raw value is used.
							Dim NextSBranches As List(Of Stream) = FindNextBranches(elmt)

							'NOTE: FOR AN UNSPLIT BRANCH, CBYPPARAM IS NOT DEFINED. HOW ABOUT OTHER STREAMS WHERE CBYP IS DEFINE(WHERE j IS A BRANCH AND A BYPASS PLACE IN CBRSET AND CBYPSET). WHAT IS THEIR VALUE
							For Each itrt As Stream In NextSBranches

								CBypSet.AddRecord({itrt.GUID.ToString(), elmt.GUID.ToString()})

								If IsValidNumber(elmt.AbsoluteSplitRatio) Then
									If NextSBranches.Count = 1 Then
										FcbypParam.AddRecord({itrt.GUID.ToString(), elmt.GUID.ToString()}).Value = Convert.ToDouble(Decimal.Divide(elmt.AbsoluteSplitRatio, 100))
									Else
										FcbypParam.AddRecord({itrt.GUID.ToString(), elmt.GUID.ToString()}).Value = Convert.ToDouble(Decimal.Divide(itrt.AbsoluteSplitRatio, 100))
									End If
								Else
									FcbypParam.AddRecord({itrt.GUID.ToString(), elmt.GUID.ToString()}).Value = Convert.ToDouble(itrt.AbsoluteSplitRatio)
								End If

							Next

							'Determine the absolute split ratio
							Dim PrevNodes As List(Of Stream) = _CurrentNetwork.FindPreviousStreams(elmt)
							' Fcin follows the Fhin rule: ratio / 100 when the first previous
							' stream is on the trunk, and 0 when it is not.
							If PrevNodes(0).TrunkBranchOrBypass = TrunkBranchOrBypass.Trunk Then

								If IsValidNumber(elmt.AbsoluteSplitRatio) Then
									FcinParam.AddRecord({elmt.GUID.ToString()}).Value = Convert.ToDouble(Decimal.Divide(elmt.AbsoluteSplitRatio, 100))
								Else
									FcinParam.AddRecord({elmt.GUID.ToString()}).Value = Convert.ToDouble(elmt.AbsoluteSplitRatio)
								End If

							Else
								FcinParam.AddRecord({elmt.GUID.ToString()}).Value = 0
							End If
						Next

					End If

				End If

				' Each utility stream is added to u with its inlet and outlet temperatures in
				' kelvin, its cost factor AUC, and its coefficient hu. It is also queued in uStrms
				' for the approach temperature loops.
				If TypeOf item Is UtilityStream Then

					Dim utilstrm As UtilityStream = CType(item, UtilityStream)

					USet.AddRecord({item.GUID.ToString()})
					uStrms.Add(CType(utilstrm, PinchStream))

					TinParam.AddRecord({utilstrm.GUID.ToString()}).Value = utilstrm.InitialTemperature.Value(Units.Temperature.Unit.Kelvin)
					ToutParam.AddRecord({utilstrm.GUID.ToString()}).Value = utilstrm.FinalTemperature.Value(Units.Temperature.Unit.Kelvin)

					' AUC is the cost of 1 kW running for OperatingHours, scaled by
					' AvailabilityFactor / 100. Hours × 3600 gives seconds, so kW·s gives kJ, and
					' / 1e6 converts kJ to GJ. For example, 5 $/GJ, 8000 h and a factor of 90 give
					' 5 × 8000 × 3600 / 1e6 × 0.9 = 129.6. When the cost index is not a valid
					' number, 1 $/GJ is used instead.
					If Not IsValidNumber(utilstrm.CostIndex.Value(Units.EnergyCost.EnergyUnit.DollarPerGigaJoule)) Then
						AUCParam.AddRecord({utilstrm.GUID.ToString()}).Value = (1 * _CurrentNetwork.EconomicsTool.OperatingHours * 3600 / 1000000.0) * _CurrentNetwork.EconomicsTool.AvailabilityFactor / 100
					Else
						AUCParam.AddRecord({utilstrm.GUID.ToString()}).Value = (utilstrm.CostIndex.Value(Units.EnergyCost.EnergyUnit.DollarPerGigaJoule) * _CurrentNetwork.EconomicsTool.OperatingHours * 3600 / 1000000.0) * _CurrentNetwork.EconomicsTool.AvailabilityFactor / 100
					End If

					' This adds the real utility's coefficient next to the synthetic "1" entry
					' written before the loop.
					huParam.AddRecord({utilstrm.GUID.ToString()}).Value = Convert.ToDouble(utilstrm.Htc.Value(Units.HeatTransferCoefficient.Unit.KiloWattSquareMetreCelsius))

				End If


#Region "PROCESS UNIT"

				' Coolers are visited here as network items, independently of the trunk walk. This
				' block adds branch records, trunk weights and pinned temperatures, while the
				' trunk c/cr/Acex records come from the walk above.
				If TypeOf item Is Cooler Then

					Dim __clrlr As Cooler = CType(item, Cooler)
					Dim strm As Stream = Nothing
					Dim arealoadcolor As Decimal = 0
					' If the cooler's StreamId does not resolve, strm stays Nothing and neither
					' branch nor trunk records are written for it.
					_CurrentNetwork.NetworkItems.TryGetValue(__clrlr.StreamId, strm)

					Dim iecc As CapitalCost = _CurrentNetwork.EconomicsTool.GetIExchangerCapitalCost(__clrlr)

					If _NetworkCreator.IExchangerAreas.ContainsKey(item.GUID) Then
						arealoadcolor = _NetworkCreator.IExchangerAreas(item.GUID).Value(Units.Surface.Unit.SquareMetre)
					End If


					'11/15/2016 Added a new heat exchanger in the same process unit
					'07/28/2022 Add the scenario where the user starts a retrofit from an RRU network without having the disco tree and the modelled stream Tree. This changes the way how a 
					'new heater or cooler is being handled. If the streams are in the trunk the program will handle it as modified heat exchanger. However, if the streams are in a side branch
					'the program will have to handle it as a to be added heat exchanger. The program is supposed to realize that we have a modified heater, in which it will have a certain
					'Fhin value. The implication of this would be that the UHManifold and UCManifold will not be calculated and we be removed from the Model

					If strm IsNot Nothing AndAlso strm.TrunkBranchOrBypass <> TrunkBranchOrBypass.Trunk Then
						' A branch cooler is keyed by the first stream of its branch and its node
						' position on that branch. This is the same id and numbering that skk
						' uses.
						Dim cntr As Integer = GetIUnitNodePositionOnBranch(__clrlr, strm)
						Dim strmBranch As Stream = GetFirstBranchStream(strm)

						ExcCUSplit.AddRecord({__clrlr.UtilityStreamId.ToString(), strmBranch.GUID.ToString(), cntr.ToString()})

						AcsexParam.AddRecord({__clrlr.UtilityStreamId.ToString(), strmBranch.GUID.ToString(), cntr.ToString()}).Value = Convert.ToDouble(arealoadcolor)
						' For branch coolers, FixCostur, c6ur and c7ur always take ParamA, ParamB
						' in $/m² and ParamC. No OriginalArea exception applies here, unlike the
						' trunk case.
						FixCosturParam.AddRecord({__clrlr.UtilityStreamId.ToString(), strmBranch.GUID.ToString(), cntr.ToString()}).Value = Convert.ToDouble(iecc.ParamA)
						c6urParam.AddRecord({__clrlr.UtilityStreamId.ToString(), strmBranch.GUID.ToString(), cntr.ToString()}).Value = Convert.ToDouble(iecc.ParamB.Value(Units.SurfaceCost.Unit.DollarPerSquareMetre))
						c7urParam.AddRecord({__clrlr.UtilityStreamId.ToString(), strmBranch.GUID.ToString(), cntr.ToString()}).Value = Convert.ToDouble(iecc.ParamC)

						' FixHotTin pins the branch node at the cooler's inlet (cntr) to the
						' stream's initial temperature. The "GUID.node" key is recorded so later
						' units touching the same node do not write it again.
						If __clrlr.FixHotTin And Not lstHotBranch.Contains($"{strmBranch.GUID.ToString}.{cntr.ToString}") Then

							x8RParam.AddRecord({strmBranch.GUID.ToString(), cntr.ToString()}).Value = 1
							ThrfxParam.AddRecord({strmBranch.GUID.ToString(), cntr.ToString()}).Value = strm.InitialTemperature.Value(Units.Temperature.Unit.Kelvin)
							lstHotBranch.Add($"{strmBranch.GUID.ToString}.{cntr.ToString}")

						End If

						' FixHotTout pins the next node (cntr + 1), which is the cooler's outlet,
						' to the stream's final temperature. For example, a cooler at node 2
						' writes node 3, and an exchanger starting at node 3 with FixHotTin then
						' finds the key and skips it.
						If __clrlr.FixHotTout And Not lstHotBranch.Contains($"{strmBranch.GUID.ToString}.{(cntr + 1).ToString}") Then

							x8RParam.AddRecord({strmBranch.GUID.ToString(), (cntr + 1).ToString()}).Value = 1
							ThrfxParam.AddRecord({strmBranch.GUID.ToString(), (cntr + 1).ToString()}).Value = strm.FinalTemperature.Value(Units.Temperature.Unit.Kelvin)
							lstHotBranch.Add($"{strmBranch.GUID.ToString}.{(cntr + 1).ToString}")


						End If

					ElseIf strm IsNot Nothing AndAlso strm.TrunkBranchOrBypass = TrunkBranchOrBypass.Trunk Then

						Dim strmGRp As StreamGroup = Nothing
						_CurrentNetwork.NetworkItems.TryGetValue(strm.StreamGroupId, strmGRp)
						' A trunk cooler is positioned with GetIUnitNodePositionOnTrunk against
						' its stream group. Its keys use StreamGroupId, so they line up with the
						' trunk walk's records for the same unit.
						Dim cntr As Integer = GetIUnitNodePositionOnTrunk(__clrlr, strmGRp)

						' Coolers listed in NewHeaterAndCoolerIds get a weight of 1000.1, and all
						' other trunk coolers get 1000.
						If _NetworkCreator.NewHeaterAndCoolerIds.Contains(__clrlr.GUID) Then
							c1uikParam.AddRecord({__clrlr.UtilityStreamId.ToString(), strm.StreamGroupId.ToString(), cntr.ToString()}).Value = 1000.1
						Else
							c1uikParam.AddRecord({__clrlr.UtilityStreamId.ToString(), strm.StreamGroupId.ToString(), cntr.ToString()}).Value = 1000
						End If

						' Trunk pins go to x8h/Thfx and are deduplicated through lstHot. The inlet
						' uses node cntr with the initial temperature, and the outlet uses cntr +
						' 1 with the final temperature.
						If __clrlr.FixHotTin And Not lstHot.Contains($"{strm.StreamGroupId.ToString}.{cntr.ToString}") Then

							x8HotParam.AddRecord({strm.StreamGroupId.ToString(), cntr.ToString()}).Value = 1
							ThfxParam.AddRecord({strm.StreamGroupId.ToString(), cntr.ToString()}).Value = strm.InitialTemperature.Value(Units.Temperature.Unit.Kelvin)
							lstHot.Add($"{strm.StreamGroupId.ToString}.{cntr.ToString}")

						End If

						If __clrlr.FixHotTout And Not lstHot.Contains($"{strm.StreamGroupId.ToString}.{(cntr + 1).ToString}") Then

							x8HotParam.AddRecord({strm.StreamGroupId.ToString(), (cntr + 1).ToString()}).Value = 1
							ThfxParam.AddRecord({strm.StreamGroupId.ToString(), (cntr + 1).ToString()}).Value = strm.FinalTemperature.Value(Units.Temperature.Unit.Kelvin)
							lstHot.Add($"{strm.StreamGroupId.ToString}.{(cntr + 1).ToString}")


						End If
					End If
				End If

				' Heaters mirror the cooler block on the cold side. On a branch they write
				' hs/Ahsex/FixCostus/c6us/c7us and pin temperatures through x8s/Tcsfx; on a trunk
				' they write the c1ujl weight and pin through x8c/Tcfx.
				If TypeOf item Is Heater Then

					Dim __htr As Heater = CType(item, Heater)
					Dim strm As Stream = Nothing
					Dim arealoadhot As Decimal = 0
					_CurrentNetwork.NetworkItems.TryGetValue(__htr.StreamId, strm)
					Dim iech As CapitalCost = _CurrentNetwork.EconomicsTool.GetIExchangerCapitalCost(__htr)

					If _NetworkCreator.IExchangerAreas.ContainsKey(item.GUID) Then
						arealoadhot = _NetworkCreator.IExchangerAreas(item.GUID).Value(Units.Surface.Unit.SquareMetre)
					End If

					'07/28/2022 Add the scenario where the user starts a retrofit from an RRU network without having the disco tree and the modelled stream Tree. This changes the way how a 
					'new heater or cooler is being handled. If the streams are in the trunk the program will handle it as modified heat exchanger. However, if the streams are in a side branch
					'the program will have to handle it as a to be added heat exchanger. The program is supposed to realize that we have a modified heater, in which it will have a certain
					'Fhin value. The implication of this would be that the UHManifold and UCManifold will not be calculated and we be removed from the Model

					If strm IsNot Nothing AndAlso strm.TrunkBranchOrBypass <> TrunkBranchOrBypass.Trunk Then
						Dim cntr As Integer = GetIUnitNodePositionOnBranch(__htr, strm)
						Dim strmBranch As Stream = GetFirstBranchStream(strm)

						' Branch heater keys use the first stream of the branch and the heater's
						' node on that branch, matching the sjj numbering.
						ExcHUSplit.AddRecord({__htr.UtilityStreamId.ToString(), strmBranch.GUID.ToString(), cntr.ToString()})

						AhsexParam.AddRecord({__htr.UtilityStreamId.ToString(), strmBranch.GUID.ToString(), cntr.ToString()}).Value = Convert.ToDouble(arealoadhot)
						FixCostusParam.AddRecord({__htr.UtilityStreamId.ToString(), strmBranch.GUID.ToString(), cntr.ToString()}).Value = Convert.ToDouble(iech.ParamA)
						c6usParam.AddRecord({__htr.UtilityStreamId.ToString(), strmBranch.GUID.ToString(), cntr.ToString()}).Value = Convert.ToDouble(iech.ParamB.Value(Units.SurfaceCost.Unit.DollarPerSquareMetre))
						c7usParam.AddRecord({__htr.UtilityStreamId.ToString(), strmBranch.GUID.ToString(), cntr.ToString()}).Value = Convert.ToDouble(iech.ParamC)

						If __htr.FixColdTin And Not lstColdBranch.Contains($"{strmBranch.GUID.ToString}.{cntr.ToString}") Then

							x8SParam.AddRecord({strmBranch.GUID.ToString(), cntr.ToString()}).Value = 1
							TcsfxParam.AddRecord({strmBranch.GUID.ToString(), cntr.ToString()}).Value = strm.InitialTemperature.Value(Units.Temperature.Unit.Kelvin)

							lstColdBranch.Add($"{strmBranch.GUID.ToString}.{cntr.ToString}")

						End If

						If __htr.FixColdTout And Not lstColdBranch.Contains($"{strmBranch.GUID.ToString}.{(cntr + 1).ToString}") Then

							x8SParam.AddRecord({strmBranch.GUID.ToString(), (cntr + 1).ToString()}).Value = 1
							TcsfxParam.AddRecord({strmBranch.GUID.ToString(), (cntr + 1).ToString()}).Value = strm.FinalTemperature.Value(Units.Temperature.Unit.Kelvin)
							lstColdBranch.Add($"{strmBranch.GUID.ToString}.{(cntr + 1).ToString}")

						End If

					ElseIf strm IsNot Nothing AndAlso strm.TrunkBranchOrBypass = TrunkBranchOrBypass.Trunk Then

						Dim strmGRp As StreamGroup = Nothing
						_CurrentNetwork.NetworkItems.TryGetValue(strm.StreamGroupId, strmGRp)
						Dim cntr As Integer = GetIUnitNodePositionOnTrunk(__htr, strmGRp)

						' As for coolers, heaters listed in NewHeaterAndCoolerIds get 1000.1 and
						' all other trunk heaters get 1000.
						If _NetworkCreator.NewHeaterAndCoolerIds.Contains(__htr.GUID) Then
							c1ujlParam.AddRecord({__htr.UtilityStreamId.ToString(), strm.StreamGroupId.ToString(), cntr.ToString()}).Value = 1000.1
						Else
							c1ujlParam.AddRecord({__htr.UtilityStreamId.ToString(), strm.StreamGroupId.ToString(), cntr.ToString()}).Value = 1000
						End If

						If __htr.FixColdTin And Not lstCold.Contains($"{strm.StreamGroupId.ToString}.{cntr.ToString}") Then

							x8ColdParam.AddRecord({strm.StreamGroupId.ToString(), cntr.ToString()}).Value = 1
							TcfxParam.AddRecord({strm.StreamGroupId.ToString(), cntr.ToString()}).Value = strm.InitialTemperature.Value(Units.Temperature.Unit.Kelvin)
							lstCold.Add($"{strm.StreamGroupId.ToString}.{cntr.ToString}")

						End If

						If __htr.FixColdTout And Not lstCold.Contains($"{strm.StreamGroupId.ToString}.{(cntr + 1).ToString}") Then

							x8ColdParam.AddRecord({strm.StreamGroupId.ToString(), (cntr + 1).ToString()}).Value = 1
							TcfxParam.AddRecord({strm.StreamGroupId.ToString(), (cntr + 1).ToString()}).Value = strm.FinalTemperature.Value(Units.Temperature.Unit.Kelvin)
							lstCold.Add($"{strm.StreamGroupId.ToString}.{(cntr + 1).ToString}")

						End If
					End If
				End If

				' For a process-to-process exchanger, its From connector is taken as the hot side
				' and its To connector as the cold side. Each side is resolved to its stream and
				' stream group, and the trunk/branch position of the two sides selects one of four
				' match sets.
				If TypeOf item Is Exchanger Then
					Dim hhExch As Exchanger = CType(item, Exchanger)
					Dim ExchFromConnector As ExchangerConnector = CType(_CurrentNetwork.NetworkItems(hhExch.From), ExchangerConnector)
					Dim ExchToConnector As ExchangerConnector = CType(_CurrentNetwork.NetworkItems(hhExch.[To]), ExchangerConnector)

					' FindStreamByStreamLabelConnector maps each exchanger connector to the stream
					' that carries it. That stream's TrunkBranchOrBypass drives the four-way
					' choice below.
					Dim strmhhFromExch As Stream = _CurrentNetwork.FindStreamByStreamLabelConnector(ExchFromConnector.GUID)
					Dim strmhhToExch As Stream = _CurrentNetwork.FindStreamByStreamLabelConnector(ExchToConnector.GUID)

					Dim strmGRphhFromExch As StreamGroup = CType(_CurrentNetwork.NetworkItems(strmhhFromExch.StreamGroupId), StreamGroup)
					Dim strmGRphhToExch As StreamGroup = CType(_CurrentNetwork.NetworkItems(strmhhToExch.StreamGroupId), StreamGroup)

					' The area is taken from IExchangerAreas in m², or 0 when none is stored.
					Dim arealoadhh As Decimal = 0
					Dim __exch As CapitalCost = _CurrentNetwork.EconomicsTool.GetIExchangerCapitalCost(hhExch)
					If _NetworkCreator.IExchangerAreas.ContainsKey(hhExch.GUID) Then
						arealoadhh = _NetworkCreator.IExchangerAreas(hhExch.GUID).Value(Units.Surface.Unit.SquareMetre)
					End If

					' With both sides on trunks, the match is keyed (hot group, cold group, hot
					' trunk node, cold trunk node) in m. Pins go to x8h/Thfx for the hot side and
					' x8c/Tcfx for the cold side.
					If strmhhFromExch.TrunkBranchOrBypass = TrunkBranchOrBypass.Trunk And strmhhToExch.TrunkBranchOrBypass = TrunkBranchOrBypass.Trunk Then

						Dim cntrHHFrom As Integer = GetIUnitNodePositionOnTrunk(hhExch, strmGRphhFromExch)
						Dim cntrHHTo As Integer = GetIUnitNodePositionOnTrunk(hhExch, strmGRphhToExch)

						ExcProExcPro.AddRecord({strmGRphhFromExch.GUID.ToString(), strmGRphhToExch.GUID.ToString(), cntrHHFrom.ToString(), cntrHHTo.ToString()})
						ApexParam.AddRecord({strmGRphhFromExch.GUID.ToString(), strmGRphhToExch.GUID.ToString(), cntrHHFrom.ToString(), cntrHHTo.ToString()}).Value = Convert.ToDouble(arealoadhh)
						' A valid OriginalArea zeroes only FixCostij in this case. c6ij still
						' receives ParamB whenever it exists.
						If Units.UnitUtil.IsValidNumber(hhExch.OriginalArea) Then
							FixCostijParam.AddRecord({strmGRphhFromExch.GUID.ToString(), strmGRphhToExch.GUID.ToString(), cntrHHFrom.ToString(), cntrHHTo.ToString()}).Value = 0
						Else
							FixCostijParam.AddRecord({strmGRphhFromExch.GUID.ToString(), strmGRphhToExch.GUID.ToString(), cntrHHFrom.ToString(), cntrHHTo.ToString()}).Value = Convert.ToDouble(__exch.ParamA)
						End If

						If __exch IsNot Nothing Then
							If __exch.ParamB IsNot Nothing Then
								c6ijParam.AddRecord({strmGRphhFromExch.GUID.ToString(), strmGRphhToExch.GUID.ToString(), cntrHHFrom.ToString(), cntrHHTo.ToString()}).Value = Convert.ToDouble(__exch.ParamB.Value(Units.SurfaceCost.Unit.DollarPerSquareMetre))
							End If
							c7ijParam.AddRecord({strmGRphhFromExch.GUID.ToString(), strmGRphhToExch.GUID.ToString(), cntrHHFrom.ToString(), cntrHHTo.ToString()}).Value = Convert.ToDouble(__exch.ParamC)

						End If

						' The hot inlet pin uses the hot node and the hot stream's initial
						' temperature. The hot outlet pin uses the next node and the final
						' temperature. The cold pins below do the same on the cold side.
						If hhExch.FixHotTin And Not lstHot.Contains(String.Format("{0}.{1}", strmGRphhFromExch.GUID.ToString(), cntrHHFrom.ToString())) Then

							x8HotParam.AddRecord({strmGRphhFromExch.GUID.ToString(), cntrHHFrom.ToString()}).Value = 1
							ThfxParam.AddRecord({strmGRphhFromExch.GUID.ToString(), cntrHHFrom.ToString()}).Value = strmhhFromExch.InitialTemperature.Value(Units.Temperature.Unit.Kelvin)
							lstHot.Add(String.Format("{0}.{1}", strmGRphhFromExch.GUID.ToString(), cntrHHFrom.ToString()))

						End If

						If hhExch.FixHotTout And Not lstHot.Contains(String.Format("{0}.{1}", strmGRphhFromExch.GUID.ToString(), (cntrHHFrom + 1).ToString())) Then

							x8HotParam.AddRecord({strmGRphhFromExch.GUID.ToString(), (cntrHHFrom + 1).ToString()}).Value = 1
							ThfxParam.AddRecord({strmGRphhFromExch.GUID.ToString(), (cntrHHFrom + 1).ToString()}).Value = strmhhFromExch.FinalTemperature.Value(Units.Temperature.Unit.Kelvin)
							lstHot.Add(String.Format("{0}.{1}", strmGRphhFromExch.GUID.ToString(), (cntrHHFrom + 1).ToString()))

						End If

						If hhExch.FixColdTin And Not lstCold.Contains(String.Format("{0}.{1}", strmGRphhToExch.GUID.ToString(), cntrHHTo.ToString())) Then

							x8ColdParam.AddRecord({strmGRphhToExch.GUID.ToString(), cntrHHTo.ToString()}).Value = 1
							TcfxParam.AddRecord({strmGRphhToExch.GUID.ToString(), cntrHHTo.ToString()}).Value = strmhhToExch.InitialTemperature.Value(Units.Temperature.Unit.Kelvin)
							lstCold.Add(String.Format("{0}.{1}", strmGRphhToExch.GUID.ToString(), cntrHHTo.ToString()))

						End If

						If hhExch.FixColdTout And Not lstCold.Contains(String.Format("{0}.{1}", strmGRphhToExch.GUID.ToString(), (cntrHHTo + 1).ToString())) Then

							x8ColdParam.AddRecord({strmGRphhToExch.GUID.ToString(), (cntrHHTo + 1).ToString()}).Value = 1
							TcfxParam.AddRecord({strmGRphhToExch.GUID.ToString(), (cntrHHTo + 1).ToString()}).Value = strmhhToExch.FinalTemperature.Value(Units.Temperature.Unit.Kelvin)
							lstCold.Add(String.Format("{0}.{1}", strmGRphhToExch.GUID.ToString(), (cntrHHTo + 1).ToString()))

						End If

					ElseIf (strmhhFromExch.TrunkBranchOrBypass <> TrunkBranchOrBypass.Trunk) And (strmhhToExch.TrunkBranchOrBypass = TrunkBranchOrBypass.Trunk) Then

						' With the hot side on a branch, the hot key becomes the first stream of
						' that branch with the exchanger's node on the branch. The cold side stays
						' keyed by group and trunk node. Hot pins then go to x8r/Thrfx through
						' lstHotBranch.
						Dim cntrHHFrom As Integer = GetIUnitNodePositionOnBranch(hhExch, strmhhFromExch)
						Dim cntrHHTo As Integer = GetIUnitNodePositionOnTrunk(hhExch, strmGRphhToExch)

						Dim strmbHHFromExch As Stream = GetFirstBranchStream(strmhhFromExch)

						ExcProExcProHotSplit.AddRecord({strmbHHFromExch.GUID.ToString(), strmGRphhToExch.GUID.ToString(), cntrHHFrom.ToString(), cntrHHTo.ToString()})
						ApsaexParam.AddRecord({strmbHHFromExch.GUID.ToString(), strmGRphhToExch.GUID.ToString(), cntrHHFrom.ToString(), cntrHHTo.ToString()}).Value = Convert.ToDouble(arealoadhh)

						If Units.UnitUtil.IsValidNumber(hhExch.OriginalArea) Then
							FixCostrjParam.AddRecord({strmbHHFromExch.GUID.ToString(), strmGRphhToExch.GUID.ToString(), cntrHHFrom.ToString(), cntrHHTo.ToString()}).Value = 0
						Else
							FixCostrjParam.AddRecord({strmbHHFromExch.GUID.ToString(), strmGRphhToExch.GUID.ToString(), cntrHHFrom.ToString(), cntrHHTo.ToString()}).Value = Convert.ToDouble(__exch.ParamA)
						End If


						If __exch IsNot Nothing Then
							If __exch.ParamB IsNot Nothing Then
								c6rjParam.AddRecord({strmbHHFromExch.GUID.ToString(), strmGRphhToExch.GUID.ToString(), cntrHHFrom.ToString(), cntrHHTo.ToString()}).Value = Convert.ToDouble(__exch.ParamB.Value(Units.SurfaceCost.Unit.DollarPerSquareMetre))
							End If
							c7rjParam.AddRecord({strmbHHFromExch.GUID.ToString(), strmGRphhToExch.GUID.ToString(), cntrHHFrom.ToString(), cntrHHTo.ToString()}).Value = Convert.ToDouble(__exch.ParamC)

						End If

						If hhExch.FixHotTin And Not lstHotBranch.Contains(String.Format("{0}.{1}", strmbHHFromExch.GUID.ToString(), cntrHHFrom.ToString())) Then

							x8RParam.AddRecord({strmbHHFromExch.GUID.ToString(), cntrHHFrom.ToString()}).Value = 1
							ThrfxParam.AddRecord({strmbHHFromExch.GUID.ToString(), cntrHHFrom.ToString()}).Value = strmhhFromExch.InitialTemperature.Value(Units.Temperature.Unit.Kelvin)
							lstHotBranch.Add(String.Format("{0}.{1}", strmbHHFromExch.GUID.ToString(), cntrHHFrom.ToString()))

						End If

						If hhExch.FixHotTout And Not lstHotBranch.Contains(String.Format("{0}.{1}", strmbHHFromExch.GUID.ToString(), (cntrHHFrom + 1).ToString())) Then

							x8RParam.AddRecord({strmbHHFromExch.GUID.ToString(), (cntrHHFrom + 1).ToString()}).Value = 1
							ThrfxParam.AddRecord({strmbHHFromExch.GUID.ToString(), (cntrHHFrom + 1).ToString()}).Value = strmhhFromExch.FinalTemperature.Value(Units.Temperature.Unit.Kelvin)
							lstHotBranch.Add(String.Format("{0}.{1}", strmbHHFromExch.GUID.ToString(), (cntrHHFrom + 1).ToString()))

						End If

						If hhExch.FixColdTin And Not lstCold.Contains(String.Format("{0}.{1}", strmGRphhToExch.GUID.ToString(), cntrHHTo.ToString())) Then

							x8ColdParam.AddRecord({strmGRphhToExch.GUID.ToString(), cntrHHTo.ToString()}).Value = 1
							TcfxParam.AddRecord({strmGRphhToExch.GUID.ToString(), cntrHHTo.ToString()}).Value = strmhhToExch.InitialTemperature.Value(Units.Temperature.Unit.Kelvin)
							lstCold.Add(String.Format("{0}.{1}", strmGRphhToExch.GUID.ToString(), cntrHHTo.ToString()))

						End If

						If hhExch.FixColdTout And Not lstCold.Contains(String.Format("{0}.{1}", strmGRphhToExch.GUID.ToString(), (cntrHHTo + 1).ToString())) Then

							x8ColdParam.AddRecord({strmGRphhToExch.GUID.ToString(), (cntrHHTo + 1).ToString()}).Value = 1
							TcfxParam.AddRecord({strmGRphhToExch.GUID.ToString(), (cntrHHTo + 1).ToString()}).Value = strmhhToExch.FinalTemperature.Value(Units.Temperature.Unit.Kelvin)
							lstCold.Add(String.Format("{0}.{1}", strmGRphhToExch.GUID.ToString(), (cntrHHTo + 1).ToString()))

						End If

					ElseIf (strmhhFromExch.TrunkBranchOrBypass = TrunkBranchOrBypass.Trunk) And (strmhhToExch.TrunkBranchOrBypass <> TrunkBranchOrBypass.Trunk) Then

						' With the cold side on a branch, the cold key becomes the first stream of
						' that branch with its branch node, in mscp. Cold pins go to x8s/Tcsfx
						' through lstColdBranch.
						Dim cntrHHFrom As Integer = GetIUnitNodePositionOnTrunk(hhExch, strmGRphhFromExch)
						Dim cntrHHTo As Integer = GetIUnitNodePositionOnBranch(hhExch, strmhhToExch)
						Dim strmbHHToExch As Stream = GetFirstBranchStream(strmhhToExch)

						ExcProExcProColdSplit.AddRecord({strmGRphhFromExch.GUID.ToString(), strmbHHToExch.GUID.ToString(), cntrHHFrom.ToString(), cntrHHTo.ToString()})
						ApsbexParam.AddRecord({strmGRphhFromExch.GUID.ToString(), strmbHHToExch.GUID.ToString(), cntrHHFrom.ToString(), cntrHHTo.ToString()}).Value = Convert.ToDouble(arealoadhh)

						If Units.UnitUtil.IsValidNumber(hhExch.OriginalArea) Then
							FixCostisParam.AddRecord({strmGRphhFromExch.GUID.ToString(), strmbHHToExch.GUID.ToString(), cntrHHFrom.ToString(), cntrHHTo.ToString()}).Value = 0
						Else
							FixCostisParam.AddRecord({strmGRphhFromExch.GUID.ToString(), strmbHHToExch.GUID.ToString(), cntrHHFrom.ToString(), cntrHHTo.ToString()}).Value = Convert.ToDouble(__exch.ParamA)
						End If

						If __exch IsNot Nothing Then
							If __exch.ParamB IsNot Nothing Then
								c6isParam.AddRecord({strmGRphhFromExch.GUID.ToString(), strmbHHToExch.GUID.ToString(), cntrHHFrom.ToString(), cntrHHTo.ToString()}).Value = Convert.ToDouble(__exch.ParamB.Value(Units.SurfaceCost.Unit.DollarPerSquareMetre))
							End If
							c7isParam.AddRecord({strmGRphhFromExch.GUID.ToString(), strmbHHToExch.GUID.ToString(), cntrHHFrom.ToString(), cntrHHTo.ToString()}).Value = Convert.ToDouble(__exch.ParamC)

						End If

						If hhExch.FixHotTin And Not lstHot.Contains(String.Format("{0}.{1}", strmGRphhFromExch.GUID.ToString(), cntrHHFrom.ToString())) Then

							x8HotParam.AddRecord({strmGRphhFromExch.GUID.ToString(), cntrHHFrom.ToString()}).Value = 1
							ThfxParam.AddRecord({strmGRphhFromExch.GUID.ToString(), cntrHHFrom.ToString()}).Value = strmhhFromExch.InitialTemperature.Value(Units.Temperature.Unit.Kelvin)
							lstHot.Add(String.Format("{0}.{1}", strmGRphhFromExch.GUID.ToString(), cntrHHFrom.ToString()))

						End If

						If hhExch.FixHotTout And Not lstHot.Contains(String.Format("{0}.{1}", strmGRphhFromExch.GUID.ToString(), (cntrHHFrom + 1).ToString())) Then

							x8HotParam.AddRecord({strmGRphhFromExch.GUID.ToString(), (cntrHHFrom + 1).ToString()}).Value = 1
							ThfxParam.AddRecord({strmGRphhFromExch.GUID.ToString(), (cntrHHFrom + 1).ToString()}).Value = strmhhFromExch.FinalTemperature.Value(Units.Temperature.Unit.Kelvin)
							lstHot.Add(String.Format("{0}.{1}", strmGRphhFromExch.GUID.ToString(), (cntrHHFrom + 1).ToString()))

						End If

						If hhExch.FixColdTin And Not lstColdBranch.Contains(String.Format("{0}.{1}", strmbHHToExch.GUID.ToString(), cntrHHTo.ToString())) Then

							x8SParam.AddRecord({strmbHHToExch.GUID.ToString(), cntrHHTo.ToString()}).Value = 1
							TcsfxParam.AddRecord({strmbHHToExch.GUID.ToString(), cntrHHTo.ToString()}).Value = strmhhToExch.InitialTemperature.Value(Units.Temperature.Unit.Kelvin)
							lstColdBranch.Add(String.Format("{0}.{1}", strmbHHToExch.GUID.ToString(), cntrHHTo.ToString()))

						End If

						If hhExch.FixColdTout And Not lstColdBranch.Contains(String.Format("{0}.{1}", strmbHHToExch.GUID.ToString(), (cntrHHTo + 1).ToString())) Then

							x8SParam.AddRecord({strmbHHToExch.GUID.ToString(), (cntrHHTo + 1).ToString()}).Value = 1
							TcsfxParam.AddRecord({strmbHHToExch.GUID.ToString(), (cntrHHTo + 1).ToString()}).Value = strmhhToExch.FinalTemperature.Value(Units.Temperature.Unit.Kelvin)
							lstColdBranch.Add(String.Format("{0}.{1}", strmbHHToExch.GUID.ToString(), (cntrHHTo + 1).ToString()))

						End If

					ElseIf (strmhhFromExch.TrunkBranchOrBypass <> TrunkBranchOrBypass.Trunk) And (strmhhToExch.TrunkBranchOrBypass <> TrunkBranchOrBypass.Trunk) Then

						' With both sides on branches, both keys use the first stream of their
						' branch and their branch nodes, in mshc. Hot pins go through lstHotBranch
						' and cold pins through lstColdBranch.
						Dim cntrHHFrom As Integer = GetIUnitNodePositionOnBranch(hhExch, strmhhFromExch)
						Dim cntrHHTo As Integer = GetIUnitNodePositionOnBranch(hhExch, strmhhToExch)

						Dim strmbHHFromExch As Stream = GetFirstBranchStream(strmhhFromExch)
						Dim strmbHHToExch As Stream = GetFirstBranchStream(strmhhToExch)

						ExcProExcProBothSplit.AddRecord({strmbHHFromExch.GUID.ToString(), strmbHHToExch.GUID.ToString(), cntrHHFrom.ToString(), cntrHHTo.ToString()})
						ApscexParam.AddRecord({strmbHHFromExch.GUID.ToString(), strmbHHToExch.GUID.ToString(), cntrHHFrom.ToString(), cntrHHTo.ToString()}).Value = Convert.ToDouble(arealoadhh)

						If Units.UnitUtil.IsValidNumber(hhExch.OriginalArea) Then
							FixCostrsParam.AddRecord({strmbHHFromExch.GUID.ToString(), strmbHHToExch.GUID.ToString(), cntrHHFrom.ToString(), cntrHHTo.ToString()}).Value = 0
						Else
							FixCostrsParam.AddRecord({strmbHHFromExch.GUID.ToString(), strmbHHToExch.GUID.ToString(), cntrHHFrom.ToString(), cntrHHTo.ToString()}).Value = Convert.ToDouble(__exch.ParamA)
						End If

						' In this case c6rs and c7rs are written directly from ParamB and ParamC,
						' without the ParamB presence check used in the other three cases.
						c6rsParam.AddRecord({strmbHHFromExch.GUID.ToString(), strmbHHToExch.GUID.ToString(), cntrHHFrom.ToString(), cntrHHTo.ToString()}).Value = Convert.ToDouble(__exch.ParamB.Value(Units.SurfaceCost.Unit.DollarPerSquareMetre))
						c7rsParam.AddRecord({strmbHHFromExch.GUID.ToString(), strmbHHToExch.GUID.ToString(), cntrHHFrom.ToString(), cntrHHTo.ToString()}).Value = Convert.ToDouble(__exch.ParamC)

						If hhExch.FixHotTin And Not lstHotBranch.Contains(String.Format("{0}.{1}", strmbHHFromExch.GUID.ToString(), cntrHHFrom.ToString())) Then

							x8RParam.AddRecord({strmbHHFromExch.GUID.ToString(), cntrHHFrom.ToString()}).Value = 1
							ThrfxParam.AddRecord({strmbHHFromExch.GUID.ToString(), cntrHHFrom.ToString()}).Value = strmhhFromExch.InitialTemperature.Value(Units.Temperature.Unit.Kelvin)
							lstHotBranch.Add(String.Format("{0}.{1}", strmbHHFromExch.GUID.ToString(), cntrHHFrom.ToString()))

						End If

						If hhExch.FixHotTout And Not lstHotBranch.Contains(String.Format("{0}.{1}", strmbHHFromExch.GUID.ToString(), (cntrHHFrom + 1).ToString())) Then

							x8RParam.AddRecord({strmbHHFromExch.GUID.ToString(), (cntrHHFrom + 1).ToString()}).Value = 1
							ThrfxParam.AddRecord({strmbHHFromExch.GUID.ToString(), (cntrHHFrom + 1).ToString()}).Value = strmhhFromExch.FinalTemperature.Value(Units.Temperature.Unit.Kelvin)
							lstHotBranch.Add(String.Format("{0}.{1}", strmbHHFromExch.GUID.ToString(), (cntrHHFrom + 1).ToString()))

						End If

						If hhExch.FixColdTin And Not lstColdBranch.Contains(String.Format("{0}.{1}", strmbHHToExch.GUID.ToString(), cntrHHTo.ToString())) Then

							x8SParam.AddRecord({strmbHHToExch.GUID.ToString(), cntrHHTo.ToString()}).Value = 1
							TcsfxParam.AddRecord({strmbHHToExch.GUID.ToString(), cntrHHTo.ToString()}).Value = strmhhToExch.InitialTemperature.Value(Units.Temperature.Unit.Kelvin)
							lstColdBranch.Add(String.Format("{0}.{1}", strmbHHToExch.GUID.ToString(), cntrHHTo.ToString()))

						End If

						If hhExch.FixColdTout And Not lstColdBranch.Contains(String.Format("{0}.{1}", strmbHHToExch.GUID.ToString(), (cntrHHTo + 1).ToString())) Then

							x8SParam.AddRecord({strmbHHToExch.GUID.ToString(), (cntrHHTo + 1).ToString()}).Value = 1
							TcsfxParam.AddRecord({strmbHHToExch.GUID.ToString(), (cntrHHTo + 1).ToString()}).Value = strmhhToExch.FinalTemperature.Value(Units.Temperature.Unit.Kelvin)
							lstColdBranch.Add(String.Format("{0}.{1}", strmbHHToExch.GUID.ToString(), (cntrHHTo + 1).ToString()))

						End If

					End If

				End If

				' An energy connector's calculator is run so that Duty is current. Branch
				' connectors are then written to PUr/PUs with their duty in kW, and both branch
				' and trunk connectors get their pinned temperatures. Trunk connectors already
				' received their PUi/PUj records during the trunk walk.
				If TypeOf item Is EnergyConnector Then

					Dim __eneeditor As EnergyConnector = CType(item, EnergyConnector)
					Dim __strm As Stream = CType(_CurrentNetwork.NetworkItems(__eneeditor.StreamId), Stream)
					Dim __strmGRp As StreamGroup = CType(_CurrentNetwork.NetworkItems(__strm.StreamGroupId), StreamGroup)

					Dim hecc As EnergyEditorCalculator = CType(_CurrentNetwork.FindUnknownsCalculatorByIUnitId(item.GUID), EnergyEditorCalculator)
					' The calculator returned for this connector's id is cast to
					' EnergyEditorCalculator and run before its Duty is read.
					hecc.CalculateUnknowns()

					If CType(__strmGRp, PinchStream).IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot Then

						' A branch connector is keyed by the first stream of its branch and its
						' node on that branch, matching the skk/sjj numbering used for other
						' branch units.
						If __strm.TrunkBranchOrBypass <> TrunkBranchOrBypass.Trunk Then

							Dim cntr As Integer = GetIUnitNodePositionOnBranch(__eneeditor, __strm)
							Dim __strmBr As Stream = GetFirstBranchStream(__strm)
							Dim StrmId As String = __strmBr.GUID.ToString()

							PUrSet.AddRecord({StrmId, cntr.ToString()})
							QPUrExParam.AddRecord({StrmId, cntr.ToString()}).Value = Convert.ToDouble(hecc.Duty.Value(Units.HeatLoad.Unit.KiloWatt))

							If __eneeditor.FixHotTin And Not lstHotBranch.Contains(String.Format("{0}.{1}", __strmBr.GUID.ToString(), cntr.ToString())) Then

								x8RParam.AddRecord({__strmBr.GUID.ToString(), cntr.ToString()}).Value = 1
								ThrfxParam.AddRecord({__strmBr.GUID.ToString(), cntr.ToString()}).Value = __strm.InitialTemperature.Value(Units.Temperature.Unit.Kelvin)
								lstHotBranch.Add(String.Format("{0}.{1}", __strmBr.GUID.ToString(), cntr.ToString()))

							End If

							If __eneeditor.FixHotTout And Not lstHotBranch.Contains(String.Format("{0}.{1}", __strmBr.GUID.ToString(), (cntr + 1).ToString())) Then

								x8RParam.AddRecord({__strmBr.GUID.ToString(), (cntr + 1).ToString()}).Value = 1
								ThrfxParam.AddRecord({__strmBr.GUID.ToString(), (cntr + 1).ToString()}).Value = __strm.FinalTemperature.Value(Units.Temperature.Unit.Kelvin)
								lstHotBranch.Add(String.Format("{0}.{1}", __strmBr.GUID.ToString(), (cntr + 1).ToString()))


							End If

						Else

							' A trunk connector only contributes pinned temperatures here, keyed
							' by stream group and trunk node and deduplicated through lstHot or
							' lstCold.
							Dim cntr As Integer = GetIUnitNodePositionOnTrunk(__eneeditor, __strmGRp)

							If __eneeditor.FixHotTin And Not lstHot.Contains(String.Format("{0}.{1}", __strm.StreamGroupId.ToString(), cntr.ToString())) Then

								x8HotParam.AddRecord({__strm.StreamGroupId.ToString(), cntr.ToString()}).Value = 1
								ThfxParam.AddRecord({__strm.StreamGroupId.ToString(), cntr.ToString()}).Value = __strm.InitialTemperature.Value(Units.Temperature.Unit.Kelvin)
								lstHot.Add(String.Format("{0}.{1}", __strm.StreamGroupId.ToString(), cntr.ToString()))

							End If

							If __eneeditor.FixHotTout And Not lstHot.Contains(String.Format("{0}.{1}", __strm.StreamGroupId.ToString(), (cntr + 1).ToString())) Then

								x8HotParam.AddRecord({__strm.StreamGroupId.ToString(), (cntr + 1).ToString()}).Value = 1
								ThfxParam.AddRecord({__strm.StreamGroupId.ToString(), (cntr + 1).ToString()}).Value = __strm.FinalTemperature.Value(Units.Temperature.Unit.Kelvin)
								lstHot.Add(String.Format("{0}.{1}", __strm.StreamGroupId.ToString(), (cntr + 1).ToString()))


							End If

						End If

					ElseIf CType(__strmGRp, PinchStream).IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Cold Then

						If __strm.TrunkBranchOrBypass <> TrunkBranchOrBypass.Trunk Then

							Dim cntr As Integer = GetIUnitNodePositionOnBranch(__eneeditor, __strm)
							Dim __strmBr As Stream = GetFirstBranchStream(__strm)
							Dim StrmId As String = __strmBr.GUID.ToString()

							PUsSet.AddRecord({StrmId, cntr.ToString()})
							QPUsExParam.AddRecord({StrmId, cntr.ToString()}).Value = Convert.ToDouble(hecc.Duty.Value(Units.HeatLoad.Unit.KiloWatt))

							If __eneeditor.FixColdTin And Not lstColdBranch.Contains(String.Format("{0}.{1}", __strmBr.GUID.ToString(), cntr.ToString())) Then

								x8SParam.AddRecord({__strmBr.GUID.ToString(), cntr.ToString()}).Value = 1
								TcsfxParam.AddRecord({__strmBr.GUID.ToString(), cntr.ToString()}).Value = __strm.InitialTemperature.Value(Units.Temperature.Unit.Kelvin)
								lstColdBranch.Add(String.Format("{0}.{1}", __strmBr.GUID.ToString(), cntr.ToString()))

							End If

							If __eneeditor.FixColdTout And Not lstColdBranch.Contains(String.Format("{0}.{1}", __strmBr.GUID.ToString(), (cntr + 1).ToString())) Then

								x8SParam.AddRecord({__strmBr.GUID.ToString(), (cntr + 1).ToString()}).Value = 1
								TcsfxParam.AddRecord({__strmBr.GUID.ToString(), (cntr + 1).ToString()}).Value = __strm.FinalTemperature.Value(Units.Temperature.Unit.Kelvin)
								lstColdBranch.Add(String.Format("{0}.{1}", __strmBr.GUID.ToString(), (cntr + 1).ToString()))

							End If

						Else
							Dim cntr As Integer = GetIUnitNodePositionOnTrunk(__eneeditor, __strmGRp)

							If __eneeditor.FixColdTin And Not lstCold.Contains(String.Format("{0}.{1}", __strm.StreamGroupId.ToString(), cntr.ToString())) Then

								x8ColdParam.AddRecord({__strm.StreamGroupId.ToString(), cntr.ToString()}).Value = 1
								TcfxParam.AddRecord({__strm.StreamGroupId.ToString(), cntr.ToString()}).Value = __strm.InitialTemperature.Value(Units.Temperature.Unit.Kelvin)
								lstCold.Add(String.Format("{0}.{1}", __strm.StreamGroupId.ToString(), cntr.ToString()))

							End If

							If __eneeditor.FixColdTout And Not lstCold.Contains(String.Format("{0}.{1}", __strm.StreamGroupId.ToString(), (cntr + 1).ToString())) Then

								x8ColdParam.AddRecord({__strm.StreamGroupId.ToString(), (cntr + 1).ToString()}).Value = 1
								TcfxParam.AddRecord({__strm.StreamGroupId.ToString(), (cntr + 1).ToString()}).Value = __strm.FinalTemperature.Value(Units.Temperature.Unit.Kelvin)
								lstCold.Add(String.Format("{0}.{1}", __strm.StreamGroupId.ToString(), (cntr + 1).ToString()))


							End If

						End If

					End If

				End If

#End Region

			Next
#End Region

#Region "FIX THE INLET OR OUTLET TEMPERATURE AND RETURN THEM"

			' Approach temperatures are written for every hot/cold stream pair, as the pairwise
			' minimum minus DTFlexibility. For example, a minimum of 10 with DTFlexibility 2 gives
			' 8.
			For Each pstrm As PinchStream In hotIStrms

				For Each cstrm As PinchStream In coldJStrms

					'Populate the DtMin Table
					EMATijParam.AddRecord({pstrm.GUID.ToString(), cstrm.GUID.ToString()}).Value = Convert.ToDouble(Decimal.Subtract(Me.GetIJDtMin(pstrm, cstrm), _NetworkCreator.DTFlexibility))

				Next

				' For each hot stream, only utilities that are not hot receive an EMATui entry,
				' keyed (utility, hot stream). Hot utilities fall into the empty branch and get
				' none.
				For Each ustrm As PinchStream In uStrms

					'Populate the DtMin Table
					If ustrm.IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot Then

					Else

						' The value is GetUIDtMin minus DTFlexibility, converted from Decimal to
						' Double.
						EMATuiParam.AddRecord({ustrm.GUID.ToString, pstrm.GUID.ToString}).Value = Convert.ToDouble(Decimal.Subtract(Me.GetUIDtMin(pstrm, ustrm), _NetworkCreator.DTFlexibility))

					End If

				Next


			Next

			' For each cold stream, only utilities that are not cold receive an EMATuj entry,
			' keyed (utility, cold stream). It uses GetUJDtMin minus DTFlexibility.
			For Each cstrm As PinchStream In coldJStrms

				For Each ustrm As PinchStream In uStrms

					If ustrm.IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Cold Then

					Else

						'Create the utility data
						EMATujParam.AddRecord({ustrm.GUID.ToString, cstrm.GUID.ToString}).Value = Convert.ToDouble(Decimal.Subtract(Me.GetUJDtMin(ustrm, cstrm), _NetworkCreator.DTFlexibility))

					End If

				Next

			Next

			' These variables are reused across links. TryGetValue overwrites them on every
			' iteration, setting them to Nothing when an id is not found, so no value carries over
			' from the previous link.
			Dim FromStrmGrp As StreamGroup = Nothing
			Dim ToStrmGrp As StreamGroup = Nothing

			For Each StrmTempLnk As StreamsTemperatureLink In _CurrentNetwork.StreamsTemperatureLinks

				' Links whose ends are not both found in NetworkItems are skipped by the check
				' below.
				_CurrentNetwork.NetworkItems.TryGetValue(StrmTempLnk.FromId, FromStrmGrp)
				_CurrentNetwork.NetworkItems.TryGetValue(StrmTempLnk.ToId, ToStrmGrp)

				' A link is written only when both of its stream groups were found.
				If FromStrmGrp Is Nothing OrElse ToStrmGrp Is Nothing Then
					Continue For
				End If

				'1- 'I *i (Ancillary Streams that connect two internal streams) ... I2 = The set of hot streams i that transfer heat between hot streams
				'To being establishing the hot process stream and secondary stream for hot streams
				If CType(FromStrmGrp, PinchStream).IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot And CType(ToStrmGrp, PinchStream).IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot Then

					' Each link lands in exactly one of the four sets according to its (from, to)
					' kinds: hot-hot goes to LinkedStrii, cold-cold to LinkedStrjj, hot-cold to
					' LinkedStrij, and cold-hot to LinkedStrji. Links involving an undefined
					' stream are written nowhere.
					LinkedStriiSet.AddRecord({FromStrmGrp.GUID.ToString, ToStrmGrp.GUID.ToString})

					'3- 'J *j (Ancillary Streams that connect two internal streams) ... J2 = The set of cold streams j that transfer heat between cold streams
				ElseIf CType(FromStrmGrp, PinchStream).IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Cold And CType(ToStrmGrp, PinchStream).IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Cold Then

					LinkedStrjjSet.AddRecord({FromStrmGrp.GUID.ToString, ToStrmGrp.GUID.ToString})

				ElseIf CType(FromStrmGrp, PinchStream).IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot And CType(ToStrmGrp, PinchStream).IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Cold Then

					'2- 'I2 *i (Ancillary Streams that connect two internal streams) ... IJ2 = The set of hot streams i that transfer heat to cold streams j
					'(Note: In our case the strepam is ending in a cooler)
					LinkedStrijSet.AddRecord({FromStrmGrp.GUID.ToString, ToStrmGrp.GUID.ToString})

				ElseIf CType(FromStrmGrp, PinchStream).IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Cold And CType(ToStrmGrp, PinchStream).IsHotColdOrUndefined = HeatExchange.Stream.HotColdOrUndefined.Hot Then

					'4- 'J2 *j (Ancillary Streams that connect two internal streams) ... JI2 = The set of cold streams j that transfer heat to hot streams i
					'(Note: In our case the strepam is ending in a cooler)
					LinkedStrjiSet.AddRecord({FromStrmGrp.GUID.ToString, ToStrmGrp.GUID.ToString})

				End If

			Next


			' Each Case combines a model value with ContainsSplit through a bitwise And. A Boolean
			' converts to -1 when True and 0 when False, so the variant matching the actual split
			' state keeps its enum value while the other reduces to 0. Only the first matching
			' Case runs.
			Select Case gamsModel

				Case PinchGAMSModel.GetPinchingExchangers

					x1Param.AddRecord({}).Value = 1

				' Without branches, the no-flexibility operation model raises x2 only. The
				' flexible variant below raises x2 and x3.
				Case PinchGAMSModel.OperationOptimizationWithoutFlexibleTemperature And Not ContainsSplit

					x2Param.AddRecord({}).Value = 1

				Case PinchGAMSModel.OperationOptimizationWithFlexibleTemperature And Not ContainsSplit

					x2Param.AddRecord({}).Value = 1
					x3Param.AddRecord({}).Value = 1

				' With branches present, the operation models raise x6 (without flexibility) or x7
				' (with flexibility) instead of x2 and x3.
				Case PinchGAMSModel.OperationOptimizationWithoutFlexibleTemperature And ContainsSplit

					x6Param.AddRecord({}).Value = 1

				Case PinchGAMSModel.OperationOptimizationWithFlexibleTemperature And ContainsSplit

					x7Param.AddRecord({}).Value = 1

				' Without branches, the economic models add x4 (without flexibility) or x3 and x5
				' (with flexibility) on top of x2.
				Case PinchGAMSModel.EconomicOptimizationWithoutFlexibleTemperature And Not ContainsSplit

					x2Param.AddRecord({}).Value = 1
					x4Param.AddRecord({}).Value = 1

				Case PinchGAMSModel.EconomicOptimizationWithFlexibleTemperature And Not ContainsSplit

					x2Param.AddRecord({}).Value = 1
					x3Param.AddRecord({}).Value = 1
					x5Param.AddRecord({}).Value = 1

				' With branches present, the economic models raise x2 together with x6 and x4
				' (without flexibility) or x7 and x5 (with flexibility).
				Case PinchGAMSModel.EconomicOptimizationWithoutFlexibleTemperature And ContainsSplit

					x6Param.AddRecord({}).Value = 1
					x4Param.AddRecord({}).Value = 1
					x2Param.AddRecord({}).Value = 1

				Case PinchGAMSModel.EconomicOptimizationWithFlexibleTemperature And ContainsSplit

					x7Param.AddRecord({}).Value = 1
					x5Param.AddRecord({}).Value = 1
					x2Param.AddRecord({}).Value = 1


			End Select

#End Region

		End Sub

#End Region

	End Class

End Namespace
