' Mono's runtime has crashed (SIGSEGV) when the steam and the humid-air tests first ran side by side: one test at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
