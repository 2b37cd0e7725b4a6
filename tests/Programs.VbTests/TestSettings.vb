' The tests open the programs' windows and look for them among the open forms: one test at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
