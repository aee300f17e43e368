// WinForms under Mono is not thread-safe, and several classes build forms and controls: the test
// classes run one after another.
[assembly: Xunit.CollectionBehavior(DisableTestParallelization = true)]
