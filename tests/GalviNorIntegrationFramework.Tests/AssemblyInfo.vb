' The modules share the fuel list (GalviNor.Combustion.Fuel.Fuels) and the dialog boxes run on their thread's
' message loop; the part's shared inventories (substances, units) fill themselves on first use, from one thread as the
' program does: one test at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
