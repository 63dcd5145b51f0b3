' The tests share the program's globals, its INI folder and the stand-in database: one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
