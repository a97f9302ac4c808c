' The forms share RGate's module state and one display, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
