' The tests share Generals' state (settings, folders, the contexts): run them one after another.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
