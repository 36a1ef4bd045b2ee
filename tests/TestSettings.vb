Imports Xunit

' Windows Forms under Mono (one X11 connection) and the shared state of the parts' modules must not be
' driven from two test threads at once.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
