// The program keeps its state in static modules, as a VB program does: run its tests one at a time.
[assembly: Xunit.CollectionBehavior(DisableTestParallelization = true)]
