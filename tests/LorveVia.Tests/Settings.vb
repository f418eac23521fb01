' The tests share the form's window thread and the loopback ports, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
