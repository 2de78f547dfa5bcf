' The program keeps its connection in a shared module and reads files beside its exe, so its
' tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
