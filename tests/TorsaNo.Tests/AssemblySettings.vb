' The tests share one database and the test assembly's own .config file, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
