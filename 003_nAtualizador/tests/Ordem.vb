' The program reads its configuration beside its exe and keeps its forms as default instances, so
' its tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
