' The form tests start Mono's windowing on their thread; the other tests wait for them: one test at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
