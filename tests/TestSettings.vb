' The windows share one message loop thread, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
