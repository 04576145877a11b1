using Xunit;

// Several tests point the data folders at temporary ones through environment variables, which the
// process shares: the tests run one at a time.
[assembly: CollectionBehavior(DisableTestParallelization = true)]
