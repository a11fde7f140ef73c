' The tests share the drivers' Shared state and the forms' default instances: run them one at a time.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>
