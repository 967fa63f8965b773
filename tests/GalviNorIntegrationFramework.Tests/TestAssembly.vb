' The part's shared inventories (substances, units) fill themselves on first use, from one thread
' as the program does: the tests run one after the other.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
