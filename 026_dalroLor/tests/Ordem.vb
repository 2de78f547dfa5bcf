' The program keeps its connection and its screens in shared modules, so its tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
