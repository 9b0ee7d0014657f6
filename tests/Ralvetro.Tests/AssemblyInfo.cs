using Xunit;

// Windows Forms under Mono: one form at a time.
[assembly: CollectionBehavior(DisableTestParallelization = true)]
