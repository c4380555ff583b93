' The plug-in's panel cache is shared, and WinForms is not thread-safe: the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
