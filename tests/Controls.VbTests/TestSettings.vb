' WinForms under Mono is single-threaded: the test classes run one after another.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
