using System.Reflection;
using System.Runtime.CompilerServices;

[assembly: AssemblyVersion("2.0.5000.32")]
