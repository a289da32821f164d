' The tests share process-wide settings (PDM_VAULT_ROOT, the add-in's shared state): one class at a time.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>
