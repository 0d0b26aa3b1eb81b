' The catalogues are Shared dictionaries that Construir clears and refills: no test runs beside another.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
