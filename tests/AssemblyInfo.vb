' The programs keep their settings in one registry key and one set of default forms.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
