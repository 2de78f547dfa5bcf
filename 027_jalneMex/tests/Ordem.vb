' The library keeps its session in shared modules (Variaveis), so its tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
