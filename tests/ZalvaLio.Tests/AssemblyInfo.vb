' The tests run one at a time: the program's server calls share one global wait flag.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>
