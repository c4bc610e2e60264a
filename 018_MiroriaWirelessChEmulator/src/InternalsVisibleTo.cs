// The C# tests reach the driver's internal lists and buffers.
[assembly: System.Runtime.CompilerServices.InternalsVisibleTo("SR5500.Tests.CS")]
