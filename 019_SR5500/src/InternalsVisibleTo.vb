' The VB tests drive the main window's controls and tool bar, which the designer declares Friend.
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("SR5500.Tests.VB")>
