' The library keeps its state in Shared members: run its tests one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
