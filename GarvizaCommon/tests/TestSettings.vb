' libgdiplus (text layout through pango) is not thread-safe: tests that paint run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
