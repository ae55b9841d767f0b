' The tests share one database and one site: they run one at a time.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>
