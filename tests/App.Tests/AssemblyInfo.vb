' The tests share one PLC, one shared memory block and one simulated machine: they run one at a time.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>
