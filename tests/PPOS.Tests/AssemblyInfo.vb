' The forms share the program's default instances and one message loop: one test at a time.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>
