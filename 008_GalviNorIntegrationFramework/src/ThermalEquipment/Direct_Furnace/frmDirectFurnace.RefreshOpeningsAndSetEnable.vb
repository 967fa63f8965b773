' ReSharper disable InconsistentNaming
Imports System.Drawing.Printing
Imports MigraDocCore.DocumentObjectModel
Imports GalviNor.Integration.Framework.Boiler_Room.Boilerroom_System
Imports GalviNor.Integration.Framework.BaseFramework.View.Forms
Imports GalviNor.Integration.LanguageResources
Imports GalviNor.Integration.Framework.BaseFramework.Report.Helper
Imports MigraDocCore.RtfRendering
Imports GalviNor.Integration.Framework.BaseFramework.Report.Other
Imports GalviNor.Integration.Framework.ThermalEquipment.ChargeMaterials
Imports GalviNor.Integration.Framework.BaseFramework.View
Imports GalviNor.Integration.Framework.BaseFramework.Controllers
Imports GalviNor.Units
Imports GalviNor.Util

Namespace ThermalEquipment.Direct_Furnace

    Partial Public Class frmDirectFurnace
        Inherits System.Windows.Forms.Form
        Implements IBoilerForm(Of DirectFurnace), IForm, IMultiLangualForm, IHelpForm

#Region " Private methods "

#Region " Refresh "

        ''' <summary>
        ''' Shows one opening control per slot, up to ten, for as many slots as the larger of the
        ''' two furnaces has. A slot is visible when either side reaches it, but each side is
        ''' enabled only when its own furnace has that many openings. For example, a base with 3 and
        ''' a proposed with 1 shows slots 1 to 3. Slot 1 is enabled on both sides, and slots 2 and 3
        ''' on the base side only. Openings past the tenth have no control here.
        ''' </summary>
        Private Sub RefreshRadiationInformation()
            ' The base count stays 0 unless a base furnace exists. A 0 fails every "BaseNbOpening
            ' > n" test below, so each shown slot gets EnableBase = False and no base refresh.
            Dim BaseNbOpening As Integer = 0
            ' Expand never changes, so the openings panel is made visible whether or not there are
            ' any openings.
            Dim Expand As Boolean = True

            ' A missing furnace counts as zero openings and its count box is disabled, so its side
            ' is turned off in every slot.
            If mobjBaseDirectFurnace Is Nothing Then
                txtBaseNbOpening.Enabled = False
            Else
                ' SetEnableBase also writes this box's Enabled flag. Whichever of that method and
                ' this one runs later decides its final state.
                txtBaseNbOpening.Enabled = True
                ' The count is read once and every slot test below compares against this number.
                ' Adding or removing openings while this method runs does not change which slots
                ' are refreshed.
                BaseNbOpening = mobjBaseDirectFurnace.Openings.Count
            End If

            ' The proposed count starts at 0 for the same reason as the base count, so a missing
            ' proposed furnace disables the proposed side of every visible slot.
            Dim ProposedNbOpening As Integer = 0

            If mobjProposedDirectFurnace Is Nothing Then
                txtProposedNbOpening.Enabled = False

            Else
                txtProposedNbOpening.Enabled = True
                ' This reads the proposed furnace's own collection. The two counts are
                ' independent, and neither side is limited by the other.
                ProposedNbOpening = mobjProposedDirectFurnace.Openings.Count

            End If

            ' The count boxes are written even when disabled, so a missing furnace shows 0.
            txtBaseNbOpening.Value = BaseNbOpening
            ' Both counts are shown before any slot is touched, so the boxes are correct even if a
            ' slot refresh below throws.
            txtProposedNbOpening.Value = ProposedNbOpening

            ' The larger count decides how many slots are visible. For example, base 0 and
            ' proposed 4 gives 4, so slots 1 to 4 are shown, each with its base side disabled and
            ' its proposed side enabled and refreshed.
            Dim MaxNbOpening As Integer = Math.Max(BaseNbOpening, ProposedNbOpening)

            ' Each slot block below follows this pattern. Slot N is shown when the larger count is
            ' above N-1 and hidden when it is below N, so the two tests never both apply.
            If MaxNbOpening > 0 Then
                ' Slot 1 is made visible before its sides are refreshed or enabled, so a refresh
                ' never works on a control that is still hidden from a previous call.
                UcOpening1.Visible = True
                UcCollapsiblePanelOpenings.Visible = Expand
                ' A side is refreshed only when its furnace has an opening for this slot.
                ' Otherwise the control keeps whatever it last held and is only disabled.
                If BaseNbOpening > 0 Then
                    ' The refresh runs before EnableBase is set. On first use, RefreshBaseOpening1
                    ' is also where the control gets its controller and slot index through
                    ' Initialize.
                    RefreshBaseOpening1()
                    UcOpening1.EnableBase = True
                Else
                    UcOpening1.EnableBase = False
                End If
                If ProposedNbOpening > 0 Then
                    ' When the base count is 0, this is the call that initializes slot 1, because
                    ' the base refresh above was skipped.
                    RefreshProposedOpening1()
                    UcOpening1.EnableProposed = True
                Else
                    UcOpening1.EnableProposed = False

                End If
            End If
            ' With no openings on either side, the first slot is hidden.
            If MaxNbOpening < 1 Then
                UcOpening1.Visible = False
                UcCollapsiblePanelOpenings.Visible = Expand
            End If

            ' Slot 2 needs a count of at least 2. With base 2 and proposed 5, both sides of slot 2
            ' are refreshed and enabled. With base 1 and proposed 5, only the proposed side is.
            If MaxNbOpening > 1 Then
                UcOpening2.Visible = True
                If BaseNbOpening > 1 Then
                    RefreshBaseOpening2()
                    UcOpening2.EnableBase = True
                Else
                    UcOpening2.EnableBase = False

                End If
                If ProposedNbOpening > 1 Then
                    RefreshProposedOpening2()
                    UcOpening2.EnableProposed = True
                Else
                    UcOpening2.EnableProposed = False

                End If
            End If
            ' A larger count of 0 or 1 hides slot 2. Its base and proposed enable flags keep
            ' whatever they held before.
            If MaxNbOpening < 2 Then
                UcOpening2.Visible = False
            End If

            ' Slot 3 needs a larger count of at least 3. The base and proposed tests inside are
            ' written the same way, against 2.
            If MaxNbOpening > 2 Then
                UcOpening3.Visible = True
                If BaseNbOpening > 2 Then
                    RefreshBaseOpening3()
                    UcOpening3.EnableBase = True
                Else
                    UcOpening3.EnableBase = False
                End If
                If ProposedNbOpening > 2 Then
                    RefreshProposedOpening3()
                    UcOpening3.EnableProposed = True
                Else
                    UcOpening3.EnableProposed = False
                End If
            End If
            ' Hides slot 3 when neither furnace has three openings.
            If MaxNbOpening < 3 Then
                UcOpening3.Visible = False
            End If

            ' Slot 4 is shown when either furnace has four or more openings.
            If MaxNbOpening > 3 Then
                UcOpening4.Visible = True
                If BaseNbOpening > 3 Then
                    RefreshBaseOpening4()
                    UcOpening4.EnableBase = True
                Else
                    UcOpening4.EnableBase = False
                End If

                If ProposedNbOpening > 3 Then
                    RefreshProposedOpening4()
                    UcOpening4.EnableProposed = True
                Else
                    UcOpening4.EnableProposed = False
                End If
            End If
            ' Hides slot 4 when the larger count is 3 or less.
            If MaxNbOpening < 4 Then
                UcOpening4.Visible = False
            End If

            ' Slot 5 follows the same rule with threshold 4. For example, base 5 and proposed 3
            ' shows slot 5 with only its base side enabled.
            If MaxNbOpening > 4 Then
                UcOpening5.Visible = True
                If BaseNbOpening > 4 Then
                    RefreshBaseOpening5()
                    UcOpening5.EnableBase = True
                Else
                    UcOpening5.EnableBase = False
                End If
                If ProposedNbOpening > 4 Then
                    RefreshProposedOpening5()
                    UcOpening5.EnableProposed = True
                Else
                    UcOpening5.EnableProposed = False
                End If
            End If
            ' Hides slot 5 when neither side reaches five openings.
            If MaxNbOpening < 5 Then
                UcOpening5.Visible = False
            End If

            ' Slot 6 is shown for a larger count of 6 or more.
            If MaxNbOpening > 5 Then
                UcOpening6.Visible = True
                If BaseNbOpening > 5 Then
                    RefreshBaseOpening6()
                    UcOpening6.EnableBase = True
                Else
                    UcOpening6.EnableBase = False
                End If
                If ProposedNbOpening > 5 Then
                    RefreshProposedOpening6()
                    UcOpening6.EnableProposed = True
                Else
                    UcOpening6.EnableProposed = False
                End If
            End If
            ' Hides slot 6 when the larger count is 5 or less.
            If MaxNbOpening < 6 Then
                UcOpening6.Visible = False
            End If

            ' Slot 7 is shown for a larger count of 7 or more.
            If MaxNbOpening > 6 Then
                UcOpening7.Visible = True
                If BaseNbOpening > 6 Then
                    RefreshBaseOpening7()
                    UcOpening7.EnableBase = True
                Else
                    UcOpening7.EnableBase = False
                End If
                If ProposedNbOpening > 6 Then
                    RefreshProposedOpening7()
                    UcOpening7.EnableProposed = True
                Else
                    UcOpening7.EnableProposed = False
                End If
            End If
            ' Hides slot 7 when neither furnace has seven openings.
            If MaxNbOpening < 7 Then
                UcOpening7.Visible = False
            End If

            ' Slot 8 is shown for a larger count of 8 or more.
            If MaxNbOpening > 7 Then
                UcOpening8.Visible = True
                If BaseNbOpening > 7 Then
                    RefreshBaseOpening8()
                    UcOpening8.EnableBase = True
                Else
                    UcOpening8.EnableBase = False

                End If
                If ProposedNbOpening > 7 Then
                    RefreshProposedOpening8()
                    UcOpening8.EnableProposed = True
                Else
                    UcOpening8.EnableProposed = False
                End If
            End If
            ' Hides slot 8 when the larger count is 7 or less.
            If MaxNbOpening < 8 Then
                UcOpening8.Visible = False
            End If

            ' Slot 9 is shown for a larger count of 9 or more.
            If MaxNbOpening > 8 Then
                UcOpening9.Visible = True
                If BaseNbOpening > 8 Then
                    RefreshBaseOpening9()
                    UcOpening9.EnableBase = True
                Else
                    UcOpening9.EnableBase = False
                End If
                If ProposedNbOpening > 8 Then
                    RefreshProposedOpening9()
                    UcOpening9.EnableProposed = True
                Else
                    UcOpening9.EnableProposed = False
                End If
            End If
            ' Hides slot 9 when neither furnace has nine openings.
            If MaxNbOpening < 9 Then
                UcOpening9.Visible = False
            End If

            ' Slot 10 is the last one. With 12 openings, the larger count 12 passes this test, so
            ' slot 10 shows the tenth opening and openings 11 and 12 appear nowhere in this form.
            If MaxNbOpening > 9 Then
                UcOpening10.Visible = True
                If BaseNbOpening > 9 Then
                    RefreshBaseOpening10()
                    UcOpening10.EnableBase = True
                Else
                    UcOpening10.EnableBase = False
                End If
                If ProposedNbOpening > 9 Then
                    RefreshProposedOpening10()
                    UcOpening10.EnableProposed = True
                Else
                    UcOpening10.EnableProposed = False
                End If
            End If
            ' Hides slot 10 whenever the larger count is 9 or less.
            If MaxNbOpening < 10 Then
                UcOpening10.Visible = False
            End If
        End Sub

        ''' <summary>
        ''' Binds the first base opening to slot 1. The count guard repeats the caller's test. When
        ''' it fails, Base is left as it was, but the control is still initialized and refreshed.
        ''' </summary>
        Private Sub RefreshBaseOpening1()
            ' "Is Nothing = False" is evaluated as (mobjBaseDirectFurnace Is Nothing) = False,
            ' which means a furnace is present. With no furnace, the control is neither
            ' initialized nor refreshed.
            If mobjBaseDirectFurnace Is Nothing = False Then
                If mobjBaseDirectFurnace.Openings.Count > 0 Then
                    ' Slot 1 takes element 0 of the furnace's Openings, so slot N always maps to
                    ' zero-based index N-1.
                    UcOpening1.Base = mobjBaseDirectFurnace.Openings(0)
                End If
                ' Initialize runs once per control, with the zero-based slot index that matches
                ' the Openings index. The proposed refresh makes the same check with the same
                ' arguments, so whichever side is refreshed first does it.
                If UcOpening1.Controller Is Nothing Then
                    UcOpening1.Initialize(mobjController, 0)
                End If
                ' RefreshBase runs only after Base is assigned and the controller is set, so it
                ' works with this slot's current opening.
                UcOpening1.RefreshBase()
            End If
        End Sub

        ''' <summary>
        ''' Same as slot 1 with index 1. The other numbered methods differ only in slot and index.
        ''' </summary>
        Private Sub RefreshBaseOpening2()
            ' Guard for slot 2. RefreshRadiationInformation calls this only when the base count is
            ' above 1.
            If mobjBaseDirectFurnace Is Nothing = False Then
                If mobjBaseDirectFurnace.Openings.Count > 1 Then
                    ' Index 1 is the second opening, and it exists only when the count is above 1.
                    UcOpening2.Base = mobjBaseDirectFurnace.Openings(1)
                End If
                If UcOpening2.Controller Is Nothing Then
                    ' Slot index 1 matches the Openings index used just above.
                    UcOpening2.Initialize(mobjController, 1)
                End If
                ' Refreshes slot 2 even when the count guard failed, using whatever Base it held
                ' before.
                UcOpening2.RefreshBase()
            End If
        End Sub

        ''' <summary>
        ''' Slot 3 maps to index 2. The guard, the one-time Initialize and the refresh follow the
        ''' slot 1 order.
        ''' </summary>
        Private Sub RefreshBaseOpening3()
            If mobjBaseDirectFurnace Is Nothing = False Then
                ' Count above 2 means at least three openings, so index 2 exists.
                If mobjBaseDirectFurnace.Openings.Count > 2 Then
                    UcOpening3.Base = mobjBaseDirectFurnace.Openings(2)
                End If
                If UcOpening3.Controller Is Nothing Then
                    UcOpening3.Initialize(mobjController, 2)
                End If
                UcOpening3.RefreshBase()
            End If
        End Sub

        ''' <summary>
        ''' Slot 4 maps to index 3.
        ''' </summary>
        Private Sub RefreshBaseOpening4()
            If mobjBaseDirectFurnace Is Nothing = False Then
                ' Count above 3 guarantees that index 3 exists.
                If mobjBaseDirectFurnace.Openings.Count > 3 Then
                    UcOpening4.Base = mobjBaseDirectFurnace.Openings(3)
                End If
                If UcOpening4.Controller Is Nothing Then
                    UcOpening4.Initialize(mobjController, 3)
                End If
                UcOpening4.RefreshBase()
            End If
        End Sub

        ''' <summary>
        ''' Slot 5 maps to index 4.
        ''' </summary>
        Private Sub RefreshBaseOpening5()
            If mobjBaseDirectFurnace Is Nothing = False Then
                If mobjBaseDirectFurnace.Openings.Count > 4 Then
                    UcOpening5.Base = mobjBaseDirectFurnace.Openings(4)
                End If
                If UcOpening5.Controller Is Nothing Then
                    UcOpening5.Initialize(mobjController, 4)
                End If
                UcOpening5.RefreshBase()
            End If
        End Sub

        ''' <summary>
        ''' Slot 6 maps to index 5.
        ''' </summary>
        Private Sub RefreshBaseOpening6()
            If mobjBaseDirectFurnace Is Nothing = False Then
                If mobjBaseDirectFurnace.Openings.Count > 5 Then
                    UcOpening6.Base = mobjBaseDirectFurnace.Openings(5)
                End If
                If UcOpening6.Controller Is Nothing Then
                    UcOpening6.Initialize(mobjController, 5)
                End If
                UcOpening6.RefreshBase()
            End If
        End Sub

        ''' <summary>
        ''' Slot 7 maps to index 6.
        ''' </summary>
        Private Sub RefreshBaseOpening7()
            If mobjBaseDirectFurnace Is Nothing = False Then
                If mobjBaseDirectFurnace.Openings.Count > 6 Then
                    UcOpening7.Base = mobjBaseDirectFurnace.Openings(6)
                End If
                If UcOpening7.Controller Is Nothing Then
                    UcOpening7.Initialize(mobjController, 6)
                End If
                UcOpening7.RefreshBase()
            End If
        End Sub

        ''' <summary>
        ''' Slot 8 maps to index 7.
        ''' </summary>
        Private Sub RefreshBaseOpening8()
            If mobjBaseDirectFurnace Is Nothing = False Then
                If mobjBaseDirectFurnace.Openings.Count > 7 Then
                    UcOpening8.Base = mobjBaseDirectFurnace.Openings(7)
                End If
                If UcOpening8.Controller Is Nothing Then
                    UcOpening8.Initialize(mobjController, 7)
                End If
                UcOpening8.RefreshBase()
            End If
        End Sub

        ''' <summary>
        ''' Slot 9 maps to index 8.
        ''' </summary>
        Private Sub RefreshBaseOpening9()
            If mobjBaseDirectFurnace Is Nothing = False Then
                If mobjBaseDirectFurnace.Openings.Count > 8 Then
                    UcOpening9.Base = mobjBaseDirectFurnace.Openings(8)
                End If
                If UcOpening9.Controller Is Nothing Then
                    UcOpening9.Initialize(mobjController, 8)
                End If
                UcOpening9.RefreshBase()
            End If
        End Sub

        ''' <summary>
        ''' Slot 10 maps to index 9, the highest index this form reads from Openings.
        ''' </summary>
        Private Sub RefreshBaseOpening10()
            If mobjBaseDirectFurnace Is Nothing = False Then
                ' Count above 9 means a tenth opening exists. Any openings past it are not read.
                If mobjBaseDirectFurnace.Openings.Count > 9 Then
                    UcOpening10.Base = mobjBaseDirectFurnace.Openings(9)
                End If
                If UcOpening10.Controller Is Nothing Then
                    ' Initialize gets 9, the zero-based index of the tenth slot.
                    UcOpening10.Initialize(mobjController, 9)

                End If
                UcOpening10.RefreshBase()
            End If
        End Sub

        ''' <summary>
        ''' Mirror of the base method for the proposed furnace: sets Proposed and calls
        ''' RefreshProposed.
        ''' </summary>
        Private Sub RefreshProposedOpening1()

            ' Checks the proposed furnace, not the base one, so each side's methods depend only on
            ' their own furnace.
            If mobjProposedDirectFurnace Is Nothing = False Then
                If mobjProposedDirectFurnace.Openings.Count > 0 Then
                    ' Writes Proposed and leaves Base alone, so the two sides of a slot can hold
                    ' openings from different furnaces.
                    UcOpening1.Proposed = mobjProposedDirectFurnace.Openings(0)
                End If
                ' If the base refresh already initialized slot 1, this check skips Initialize, and
                ' the control keeps the controller and index it was first given.
                If UcOpening1.Controller Is Nothing Then
                    UcOpening1.Initialize(mobjController, 0)
                End If
                ' Refreshes only the proposed half of the control.
                UcOpening1.RefreshProposed()
            End If
        End Sub

        ''' <summary>
        ''' Proposed slot 2 maps to index 1 of the proposed furnace's Openings.
        ''' </summary>
        Private Sub RefreshProposedOpening2()
            If mobjProposedDirectFurnace Is Nothing = False Then
                If mobjProposedDirectFurnace.Openings.Count > 1 Then
                    UcOpening2.Proposed = mobjProposedDirectFurnace.Openings(1)
                End If
                If UcOpening2.Controller Is Nothing Then
                    UcOpening2.Initialize(mobjController, 1)
                End If
                UcOpening2.RefreshProposed()
            End If
        End Sub

        ''' <summary>
        ''' Proposed slot 3 maps to index 2.
        ''' </summary>
        Private Sub RefreshProposedOpening3()
            If mobjProposedDirectFurnace Is Nothing = False Then
                If mobjProposedDirectFurnace.Openings.Count > 2 Then
                    UcOpening3.Proposed = mobjProposedDirectFurnace.Openings(2)
                End If
                If UcOpening3.Controller Is Nothing Then
                    UcOpening3.Initialize(mobjController, 2)
                End If
                UcOpening3.RefreshProposed()
            End If
        End Sub

        ''' <summary>
        ''' Proposed slot 4 maps to index 3.
        ''' </summary>
        Private Sub RefreshProposedOpening4()
            If mobjProposedDirectFurnace Is Nothing = False Then
                If mobjProposedDirectFurnace.Openings.Count > 3 Then
                    UcOpening4.Proposed = mobjProposedDirectFurnace.Openings(3)
                End If
                If UcOpening4.Controller Is Nothing Then
                    UcOpening4.Initialize(mobjController, 3)
                End If
                UcOpening4.RefreshProposed()
            End If
        End Sub

        ''' <summary>
        ''' Proposed slot 5 maps to index 4.
        ''' </summary>
        Private Sub RefreshProposedOpening5()
            If mobjProposedDirectFurnace Is Nothing = False Then
                If mobjProposedDirectFurnace.Openings.Count > 4 Then
                    UcOpening5.Proposed = mobjProposedDirectFurnace.Openings(4)
                End If
                If UcOpening5.Controller Is Nothing Then
                    UcOpening5.Initialize(mobjController, 4)
                End If
                UcOpening5.RefreshProposed()
            End If
        End Sub

        ''' <summary>
        ''' Proposed slot 6 maps to index 5.
        ''' </summary>
        Private Sub RefreshProposedOpening6()
            If mobjProposedDirectFurnace Is Nothing = False Then
                If mobjProposedDirectFurnace.Openings.Count > 5 Then
                    UcOpening6.Proposed = mobjProposedDirectFurnace.Openings(5)
                End If
                If UcOpening6.Controller Is Nothing Then
                    UcOpening6.Initialize(mobjController, 5)
                End If
                UcOpening6.RefreshProposed()
            End If
        End Sub

        ''' <summary>
        ''' Proposed slot 7 maps to index 6.
        ''' </summary>
        Private Sub RefreshProposedOpening7()
            If mobjProposedDirectFurnace Is Nothing = False Then
                If mobjProposedDirectFurnace.Openings.Count > 6 Then
                    UcOpening7.Proposed = mobjProposedDirectFurnace.Openings(6)
                End If
                If UcOpening7.Controller Is Nothing Then
                    UcOpening7.Initialize(mobjController, 6)
                End If
                UcOpening7.RefreshProposed()
            End If
        End Sub

        ''' <summary>
        ''' Proposed slot 8 maps to index 7.
        ''' </summary>
        Private Sub RefreshProposedOpening8()
            If mobjProposedDirectFurnace Is Nothing = False Then
                If mobjProposedDirectFurnace.Openings.Count > 7 Then
                    UcOpening8.Proposed = mobjProposedDirectFurnace.Openings(7)
                End If
                If UcOpening8.Controller Is Nothing Then
                    UcOpening8.Initialize(mobjController, 7)

                End If
                UcOpening8.RefreshProposed()

            End If
        End Sub

        ''' <summary>
        ''' Proposed slot 9 maps to index 8.
        ''' </summary>
        Private Sub RefreshProposedOpening9()
            If mobjProposedDirectFurnace Is Nothing = False Then
                If mobjProposedDirectFurnace.Openings.Count > 8 Then
                    UcOpening9.Proposed = mobjProposedDirectFurnace.Openings(8)
                End If
                If UcOpening9.Controller Is Nothing Then
                    UcOpening9.Initialize(mobjController, 8)
                End If
                UcOpening9.RefreshProposed()
            End If
        End Sub

        ''' <summary>
        ''' Proposed slot 10 maps to index 9.
        ''' </summary>
        Private Sub RefreshProposedOpening10()
            If mobjProposedDirectFurnace Is Nothing = False Then
                If mobjProposedDirectFurnace.Openings.Count > 9 Then
                    UcOpening10.Proposed = mobjProposedDirectFurnace.Openings(9)
                End If
                If UcOpening10.Controller Is Nothing Then
                    UcOpening10.Initialize(mobjController, 9)
                End If
                UcOpening10.RefreshProposed()
            End If
        End Sub

#End Region

#Region " Routing change information "

        ''' <summary>
        ''' Reports the change first, then recomputes the flue-gas H2O and CO2 from the mass
        ''' balance. Results are cached per furnace, with False marking the base side and True the
        ''' proposed side, so the two never share an entry.
        ''' </summary>
        Private Sub BaseFluegasInformation_Changed(ByVal sender As Object, ByVal e As System.EventArgs)

            ' The change is passed to BaseEquipmentChanged before any cache lookup, so whatever
            ' that method does happens ahead of the recompute below. It runs even when there is no
            ' base furnace.
            BaseEquipmentChanged(sender, e)

            If mobjBaseDirectFurnace Is Nothing = False Then
                ' A fresh instance is created on every call, but only the uncached path uses it. A
                ' cache hit replaces it with the stored object.
                Dim massBalance As New FurnaceMassBalance
                ' A cached mass balance replaces the freshly created one. Otherwise it is computed
                ' and stored for later calls.
                If FurnaceMassBalance.IsInCache(mobjBaseDirectFurnace, False) Then
                    massBalance = FurnaceMassBalance.GetCachedValue(mobjBaseDirectFurnace, False)
                Else
                    ' Calculate fills this instance from the furnace's current inputs. Storing it
                    ' lets later calls, including the flowrate step below, skip the recompute.
                    massBalance.Calculate(mobjBaseDirectFurnace)
                    FurnaceMassBalance.SetCachedValue(mobjBaseDirectFurnace, False, massBalance)
                End If

                ' The flue-gas flowrate needs the mass balance, so that one comes first. When the
                ' flowrate is already cached, the mass balance is not used here.
                Dim fluegas As New FurnaceFluegasFlowrate
                ' The flowrate has its own cache entry, keyed the same way as the mass balance.
                If FurnaceFluegasFlowrate.IsInCache(mobjBaseDirectFurnace, False) Then
                    fluegas = FurnaceFluegasFlowrate.GetCachedValue(mobjBaseDirectFurnace, False)
                Else
                    ' The flowrate calculation takes the mass balance as input, which is why that
                    ' step comes first in this handler.
                    fluegas.Calculations(mobjBaseDirectFurnace, massBalance)
                    FurnaceFluegasFlowrate.SetCachedValue(mobjBaseDirectFurnace, False, fluegas)
                End If


                ' The calculation gives fractions, and multiplying by 100 turns them into the
                ' percentages shown, e.g. 0.185 becomes 18.5.
                mobjBaseDirectFurnace.FluegasPercentageH2O = New DryWet(fluegas.X_H2O_FlueGases_Dry * 100, DryWet.Unit.Dry) ' Consider as dry air
                ' CO2 is scaled the same way as H2O and also tagged Dry, so both shown percentages
                ' come from the dry flue-gas fractions.
                mobjBaseDirectFurnace.FluegasPercentageCO2 = New DryWet(fluegas.X_CO2_FlueGases_Dry * 100, DryWet.Unit.Dry) ' Consider as dry air

                ' Display comes last so the boxes show the values just written.
                RefreshBaseFluegasInformation()
            End If
        End Sub

        ''' <summary>
        ''' Same steps as the base handler, with the cache flag True.
        ''' </summary>
        Private Sub ProposedFluegasInformation_Changed(ByVal sender As Object, ByVal e As System.EventArgs)

            ' The proposed change is reported first, just as in the base handler, and this also
            ' happens when no proposed furnace exists.
            ProposedEquipmentChanged(sender, e)

            If mobjProposedDirectFurnace Is Nothing = False Then
                ' As on the base side, this new instance is replaced on a cache hit.
                Dim massBalance As New FurnaceMassBalance
                ' The flag True keeps proposed results apart from base results, even when both
                ' sides hold the same furnace object.
                If FurnaceMassBalance.IsInCache(mobjProposedDirectFurnace, True) Then
                    massBalance = FurnaceMassBalance.GetCachedValue(mobjProposedDirectFurnace, True)
                Else
                    massBalance.Calculate(mobjProposedDirectFurnace)
                    ' Stores the freshly computed proposed mass balance so later calls can reuse
                    ' it.
                    FurnaceMassBalance.SetCachedValue(mobjProposedDirectFurnace, True, massBalance)
                End If

                Dim fluegas As New FurnaceFluegasFlowrate
                ' This lookup uses the same furnace and True key as the mass-balance lookup.
                If FurnaceFluegasFlowrate.IsInCache(mobjProposedDirectFurnace, True) Then
                    fluegas = FurnaceFluegasFlowrate.GetCachedValue(mobjProposedDirectFurnace, True)
                Else
                    ' The proposed flowrate is computed from the proposed mass balance obtained
                    ' above.
                    fluegas.Calculations(mobjProposedDirectFurnace, massBalance)
                    FurnaceFluegasFlowrate.SetCachedValue(mobjProposedDirectFurnace, True, fluegas)
                End If

                ' The dry fractions become percentages, e.g. 0.092 becomes 9.2.
                mobjProposedDirectFurnace.FluegasPercentageH2O = New DryWet(fluegas.X_H2O_FlueGases_Dry * 100, DryWet.Unit.Dry) ' Consider as dry air
                mobjProposedDirectFurnace.FluegasPercentageCO2 = New DryWet(fluegas.X_CO2_FlueGases_Dry * 100, DryWet.Unit.Dry) ' Consider as dry air

                ' Display comes last, so the boxes show the values just assigned.
                RefreshProposedFluegasInformation()
            End If
        End Sub

        ''' <summary>
        ''' Nothing happens when there is no base furnace, so the boxes keep their last text. The
        ''' proposed version clears them instead.
        ''' </summary>
        Private Sub RefreshBaseFluegasInformation()
            ' With a base furnace present, the unit is resolved and the six boxes are filled.
            If mobjBaseDirectFurnace Is Nothing = False Then

                ' Temperature is shown in the unit picked in the cooling flue-gas temperature
                ' combo. With nothing picked, the cast gives Nothing and the base unit is used.
                Dim TemperatureUnit As Temperature.Unit = CType(UcCoolFluegasTemperature.ComboBox1.SelectedItem, Temperature.Unit)
                If TemperatureUnit Is Nothing Then TemperatureUnit = Temperature.Unit.BaseUnit
                If mobjBaseDirectFurnace Is Nothing Then
                    txtBaseFluegasTemperature.Text = ""
                    txtBaseFluegasO2.Text = ""
                    txtBaseFluegasCO.Text = ""
                    txtBaseFluegasH2.Text = ""
                    txtBaseFluegasCO2.Text = ""
                    txtBaseFluegasH2O.Text = ""
                Else
                    ' Temperature is rounded to whole units, and gas percentages to one decimal.
                    txtBaseFluegasTemperature.Text = UtilModule.FormatNumber(mobjBaseDirectFurnace.FluegasTemperature.Value(TemperatureUnit), 0, Nothing)
                    ' The O2 percentage is shown to one decimal.
                    txtBaseFluegasO2.Text = UnitUtil.FormatNumber(mobjBaseDirectFurnace.FluegasPercentageO2, 1, Nothing)
                    txtBaseFluegasCO.Text = UnitUtil.FormatNumber(mobjBaseDirectFurnace.FluegasPercentageCO, 1, Nothing)
                    txtBaseFluegasH2.Text = UnitUtil.FormatNumber(mobjBaseDirectFurnace.FluegasPercentageH2, 1, Nothing)
                    ' CO2 and H2O show the values written by BaseFluegasInformation_Changed when
                    ' this method is called from that handler.
                    txtBaseFluegasCO2.Text = UnitUtil.FormatNumber(mobjBaseDirectFurnace.FluegasPercentageCO2, 1, Nothing)
                    txtBaseFluegasH2O.Text = UnitUtil.FormatNumber(mobjBaseDirectFurnace.FluegasPercentageH2O, 1, Nothing)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Clears all six boxes when there is no proposed furnace.
        ''' </summary>
        Private Sub RefreshProposedFluegasInformation()

            ' The unit is read before the furnace check, so the combo is consulted even when the
            ' boxes end up cleared.
            Dim TemperatureUnit As Temperature.Unit = CType(UcCoolFluegasTemperature.ComboBox1.SelectedItem, Temperature.Unit)

            If TemperatureUnit Is Nothing Then TemperatureUnit = Temperature.Unit.BaseUnit
            ' With no proposed furnace, all six boxes are emptied rather than left with stale
            ' values.
            If mobjProposedDirectFurnace Is Nothing Then
                txtProposedFluegasTemperature.Text = ""
                txtProposedFluegasO2.Text = ""
                txtProposedFluegasCO.Text = ""
                txtProposedFluegasH2.Text = ""
                txtProposedFluegasCO2.Text = ""
                txtProposedFluegasH2O.Text = ""
            Else
                ' The temperature is converted to the chosen unit and rounded to whole units, the
                ' same way as on the base side.
                txtProposedFluegasTemperature.Text = UtilModule.FormatNumber(mobjProposedDirectFurnace.FluegasTemperature.Value(TemperatureUnit), 0, Nothing)
                txtProposedFluegasO2.Text = UnitUtil.FormatNumber(mobjProposedDirectFurnace.FluegasPercentageO2, 1, Nothing)
                txtProposedFluegasCO.Text = UnitUtil.FormatNumber(mobjProposedDirectFurnace.FluegasPercentageCO, 1, Nothing)
                txtProposedFluegasH2.Text = UnitUtil.FormatNumber(mobjProposedDirectFurnace.FluegasPercentageH2, 1, Nothing)
                ' CO2 and H2O come from the proposed furnace's fields, which
                ' ProposedFluegasInformation_Changed sets before calling here.
                txtProposedFluegasCO2.Text = UnitUtil.FormatNumber(mobjProposedDirectFurnace.FluegasPercentageCO2, 1, Nothing)
                txtProposedFluegasH2O.Text = UnitUtil.FormatNumber(mobjProposedDirectFurnace.FluegasPercentageH2O, 1, Nothing)
            End If
        End Sub

#End Region

#Region " Set Enable "

        ''' <summary>
        ''' Turns every base-side input on or off together. It sets all ten opening slots regardless
        ''' of how many openings the base furnace has. Only a later RefreshRadiationInformation call
        ''' disables the slots past the base count again.
        ''' </summary>
        Private Sub SetEnableBase(ByVal Enabled As Boolean)

            ' Order matters where groups share a control. SetEnableBaseMaterial runs after this
            ' call and writes cmdBaseOtherAirPreheating again, with the same value.
            SetEnableBaseAirInjection(Enabled)

            ' All ten cooling-circuit slots are set, whatever number of circuits the base furnace
            ' has.
            UcCoolingCircuit1.EnableBase = Enabled
            UcCoolingCircuit2.EnableBase = Enabled
            UcCoolingCircuit3.EnableBase = Enabled
            UcCoolingCircuit4.EnableBase = Enabled
            UcCoolingCircuit5.EnableBase = Enabled
            UcCoolingCircuit6.EnableBase = Enabled
            UcCoolingCircuit7.EnableBase = Enabled
            UcCoolingCircuit8.EnableBase = Enabled
            UcCoolingCircuit9.EnableBase = Enabled
            UcCoolingCircuit10.EnableBase = Enabled

            ' Electricity inputs are toggled through their own helper.
            SetEnableBaseElectricity(Enabled)

            ' All three fossil-fuel slots follow the same flag, with no count check.
            UcFossilFuel1.EnableBase = Enabled
            UcFossilFuel2.EnableBase = Enabled
            UcFossilFuel3.EnableBase = Enabled

            ' Material runs before O2 injection. It is the last writer of
            ' cmdBaseOtherAirPreheating and txtBaseMaterialEnergyReleased in this method.
            SetEnableBaseMaterial(Enabled)
            SetEnableBaseO2Injection(Enabled)

            UcOpening1.EnableBase = Enabled
            UcOpening2.EnableBase = Enabled
            UcOpening3.EnableBase = Enabled
            UcOpening4.EnableBase = Enabled
            UcOpening5.EnableBase = Enabled
            UcOpening6.EnableBase = Enabled
            UcOpening7.EnableBase = Enabled
            UcOpening8.EnableBase = Enabled
            UcOpening9.EnableBase = Enabled
            UcOpening10.EnableBase = Enabled

            ' The other-energy and steam helpers follow the opening slots. They share no controls
            ' with the groups above.
            SetEnableBaseOtherEnergySource(Enabled)
            SetEnableBaseSteam(Enabled)

            ' Description, furnace temperature and operating hours are plain inputs toggled
            ' directly.
            txtBaseDescription.Enabled = Enabled
            txtBaseFurnaceTemperature.Enabled = Enabled
            txtBaseOperatingHours.Enabled = Enabled
            txtBaseNbCoolingCircuit.Enabled = Enabled
            txtBaseNbFossilFuel.Enabled = Enabled
            ' This turns the count box back on even when no base furnace exists.
            ' RefreshRadiationInformation sets it off again for a missing furnace.
            txtBaseNbOpening.Enabled = Enabled
            ' Only temperature, O2, CO and H2 are toggled here. The CO2 and H2O boxes take their
            ' text from the flue-gas calculation.
            txtBaseFluegasTemperature.Enabled = Enabled
            txtBaseFluegasO2.Enabled = Enabled
            txtBaseFluegasCO.Enabled = Enabled
            txtBaseFluegasH2.Enabled = Enabled

            ' Walls are toggled last, through their own helper.
            SetEnableBaseWalls(Enabled)
        End Sub

        ''' <summary>
        ''' Proposed counterpart of SetEnableBase. The same note on opening slots applies.
        ''' </summary>
        Private Sub SetEnableProposed(ByVal Enabled As Boolean)

            ' Proposed air injection comes first, as on the base side.
            SetEnableProposedAirInjection(Enabled)

            ' All ten proposed cooling-circuit slots are set without a count check.
            UcCoolingCircuit1.EnableProposed = Enabled
            UcCoolingCircuit2.EnableProposed = Enabled
            UcCoolingCircuit3.EnableProposed = Enabled
            UcCoolingCircuit4.EnableProposed = Enabled
            UcCoolingCircuit5.EnableProposed = Enabled
            UcCoolingCircuit6.EnableProposed = Enabled
            UcCoolingCircuit7.EnableProposed = Enabled
            UcCoolingCircuit8.EnableProposed = Enabled
            UcCoolingCircuit9.EnableProposed = Enabled
            UcCoolingCircuit10.EnableProposed = Enabled

            SetEnableProposedElectricity(Enabled)

            ' All three proposed fossil-fuel slots are set together.
            UcFossilFuel1.EnableProposed = Enabled
            UcFossilFuel2.EnableProposed = Enabled
            UcFossilFuel3.EnableProposed = Enabled

            ' The proposed material helper is called here, but no proposed material method is
            ' shown in this file.
            SetEnableProposedMaterial(Enabled)
            SetEnableProposedO2Injection(Enabled)

            ' Setting all ten proposed opening slots ignores the proposed count until
            ' RefreshRadiationInformation runs again.
            UcOpening1.EnableProposed = Enabled
            UcOpening2.EnableProposed = Enabled
            UcOpening3.EnableProposed = Enabled
            UcOpening4.EnableProposed = Enabled
            UcOpening5.EnableProposed = Enabled
            UcOpening6.EnableProposed = Enabled
            UcOpening7.EnableProposed = Enabled
            UcOpening8.EnableProposed = Enabled
            UcOpening9.EnableProposed = Enabled
            UcOpening10.EnableProposed = Enabled

            SetEnableProposedOtherenergySource(Enabled)
            SetEnableProposedSteam(Enabled)

            ' Plain proposed inputs are set directly, matching the base list.
            txtProposedDescription.Enabled = Enabled
            txtProposedFurnaceTemperature.Enabled = Enabled
            txtProposedOperatingHours.Enabled = Enabled
            txtProposedNbCoolingCircuit.Enabled = Enabled
            txtProposedNbFossilFuel.Enabled = Enabled
            txtProposedNbOpening.Enabled = Enabled
            ' The same four flue-gas boxes as on the base side are toggled. The proposed CO2 and
            ' H2O boxes are left as they are.
            txtProposedFluegasTemperature.Enabled = Enabled
            txtProposedFluegasO2.Enabled = Enabled
            txtProposedFluegasCO.Enabled = Enabled
            txtProposedFluegasH2.Enabled = Enabled
            ' Only the proposed side has this check box.
            chkProposedSameMainEnergySource.Enabled = Enabled

            ' Proposed walls are toggled last, mirroring the base method.
            SetEnableProposedWalls(Enabled)
        End Sub

#Region " Enable Energy Exchanged "
        ''' <summary>
        ''' The same box is also set by SetEnableBaseMaterial, so whichever of the two runs last
        ''' decides its state.
        ''' </summary>
        Private Sub SetEnableBaseEnergyExchanged(ByVal Enabled As Boolean)
            txtBaseMaterialEnergyReleased.Enabled = Enabled
        End Sub

        Private Sub SetEnableProposedEnergyExchanged(ByVal Enabled As Boolean)
            ' The proposed energy-released box is the only control this method sets.
            txtProposedMaterialEnergyReleased.Enabled = Enabled
        End Sub
#End Region

        ''' <summary>
        ''' cmdBaseOtherAirPreheating is also set by SetEnableBaseMaterial. Both set it to the same
        ''' value when called from SetEnableBase.
        ''' </summary>
        Private Sub SetEnableBaseAirInjection(ByVal Enabled As Boolean)
            ' Humidity, flowrate and temperature of the injected air all follow one flag.
            txtBaseAirInjectionAbsoluteHumidity.Enabled = Enabled
            txtBaseAirInjectionFlowrate.Enabled = Enabled
            txtBaseAirInjectionTemperature.Enabled = Enabled
            cmdBaseOtherAirPreheating.Enabled = Enabled

        End Sub

        Private Sub SetEnableBaseO2Injection(ByVal Enabled As Boolean)
            ' Flowrate, purity and temperature of the oxygen injection are toggled together.
            txtBaseO2InjectionFlowrate.Enabled = Enabled
            txtBaseO2InjectionPurity.Enabled = Enabled
            txtBaseO2InjectionTemperature.Enabled = Enabled

        End Sub

        Private Sub SetEnableProposedAirInjection(ByVal Enabled As Boolean)
            ' Proposed air-injection inputs, including the proposed preheating button.
            txtProposedAirInjectionAbsoluteHumidity.Enabled = Enabled
            txtProposedAirInjectionFlowrate.Enabled = Enabled
            txtProposedAirInjectionTemperature.Enabled = Enabled
            cmdProposedOtherAirPreheating.Enabled = Enabled
        End Sub

        Private Sub SetEnableProposedO2Injection(ByVal Enabled As Boolean)
            ' Proposed O2-injection controls. Their names use a lowercase "injection", unlike the
            ' base side.
            txtProposedO2injectionFlowrate.Enabled = Enabled
            txtProposedO2injectionPurity.Enabled = Enabled
            txtProposedO2injectionTemperature.Enabled = Enabled

        End Sub

        Private Sub SetEnableBaseElectricity(ByVal Enabled As Boolean)
            ' Rated power and its percentage are toggled as a pair.
            txtBaseElectricRatedPower.Enabled = Enabled
            txtBaseElectricRatedPowerPercentage.Enabled = Enabled
        End Sub

        Private Sub SetEnableBaseSteam(ByVal Enabled As Boolean)

            ' Four steam inputs share the flag.
            txtBaseSteamFlowrate.Enabled = Enabled
            txtBaseSteamPressure.Enabled = Enabled
            txtBaseSteamProductionEfficiency.Enabled = Enabled
            txtBaseSteamSuperheat.Enabled = Enabled
            ResourcesUtil.GetString(10200)
        End Sub

        Private Sub SetEnableBaseOtherEnergySource(ByVal Enabled As Boolean)
            ' A single box covers the base side's other energy source.
            txtBaseOtherEnergy.Enabled = Enabled
        End Sub

        Private Sub SetEnableProposedElectricity(ByVal Enabled As Boolean)
            ' Proposed rated power and its percentage.
            txtProposedElectricRatedPower.Enabled = Enabled
            txtProposedElectricRatedPowerPercentage.Enabled = Enabled
        End Sub

        Private Sub SetEnableProposedSteam(ByVal Enabled As Boolean)
            ' The four proposed steam inputs.
            txtProposedSteamFlowrate.Enabled = Enabled
            txtProposedSteamPressure.Enabled = Enabled
            txtProposedSteamProductionEfficiency.Enabled = Enabled
            txtProposedSteamSuperheat.Enabled = Enabled
        End Sub

        Private Sub SetEnableProposedOtherenergySource(ByVal Enabled As Boolean)
            ' A single box covers the proposed side's other energy source.
            txtProposedOtherEnergy.Enabled = Enabled
        End Sub

        ''' <summary>
        ''' Covers the charge-material inputs. Some of them are also toggled by
        ''' SetEnableBaseAirInjection and SetEnableBaseEnergyExchanged, and the last call wins.
        ''' </summary>
        Private Sub SetEnableBaseMaterial(ByVal Enabled As Boolean)
            ' The material inputs in and out, such as flows, temperatures, humidity and Cp, are
            ' toggled with one flag.
            txtBaseMaterialDescription.Enabled = Enabled
            txtBaseLoadFlowIn.Enabled = Enabled
            txtBaseLoadFlowOut.Enabled = Enabled
            txtBaseTemperatureIn.Enabled = Enabled
            txtBaseTemperatureOut.Enabled = Enabled
            txtBaseHumidityIn.Enabled = Enabled
            txtBaseHumidityOut.Enabled = Enabled
            txtBaseCpIn.Enabled = Enabled
            txtBaseCpOut.Enabled = Enabled
            txtBaseMaterialReactingPercentage.Enabled = Enabled
            ' The energy-released box is also written by SetEnableBaseEnergyExchanged.
            txtBaseMaterialEnergyReleased.Enabled = Enabled
            txtBaseCOReleased.Enabled = Enabled
            txtBaseCO2Released.Enabled = Enabled
            txtBaseO2Released.Enabled = Enabled
            chkBaseIsFusing.Enabled = Enabled
            cmdBaseFurnaceLoadPreheating.Enabled = Enabled
            ' This preheating button was already set in SetEnableBaseAirInjection. From
            ' SetEnableBase both calls pass the same value, so the result matches.
            cmdBaseOtherAirPreheating.Enabled = Enabled
            cboBaseMaterialType.Enabled = Enabled
            ' Charge Material
            SetEnableBaseMaterialFusing(Enabled)
            ' The additional-material and by-product buttons are toggled after the fusing helper.
            cmdBaseAdditionalMaterial.Enabled = Enabled
            cmdBaseByProducts.Enabled = Enabled

        End Sub



#End Region

#End Region

#Region " Common Interface "

#End Region
    End Class

End Namespace
