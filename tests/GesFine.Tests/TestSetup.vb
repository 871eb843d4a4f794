Imports Xunit

' Windows Forms under Mono is not thread-safe: the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
