' The screens share static state (the current manifest, the service proxies, the layout manager):
' the test classes run one after another.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
