' The tests drive dialog boxes on their thread's message loop: one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
