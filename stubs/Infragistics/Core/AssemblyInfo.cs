// Stand-in for the control suite's core assembly: assembly attributes.
using System.Runtime.CompilerServices;

[assembly: InternalsVisibleTo("SR5500.Tests.CS")]
[assembly: InternalsVisibleTo("SR5500.Tests.VB")]
