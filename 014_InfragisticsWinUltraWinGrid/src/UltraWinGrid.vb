Imports System.Reflection

<Assembly: AssemblyTitle("Infragistics.Win.UltraWinGrid")>
<Assembly: AssemblyDescription("Infragistics Grid assembly")>

<Assembly: AssemblyVersion("2.0.5000.32")>
<Assembly: AssemblyFileVersion("2.0.5000.32")>
