' The modules share the fuel list (GalviNor.Combustion.Fuel.Fuels) and the dialog boxes run on their thread's
' message loop: one test at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
