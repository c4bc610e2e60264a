' The programs under test keep process-wide state and run their own message loops (019's
' MainMod, 008's relay form): the test classes run one after another.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
