' The engines share the process-wide stand-in data folder (QUAMETO_DATA_DIR) and the INI settings.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>
