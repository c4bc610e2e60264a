using Xunit;

// Under Mono the controls' drawing (libgdiplus) and the X11 driver are not safe for windows made
// on parallel test threads, and the serial test sets a process-wide variable (TAS_COM1): the test
// classes run one after another.
[assembly: CollectionBehavior(DisableTestParallelization = true)]
