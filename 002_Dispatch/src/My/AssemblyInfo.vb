Imports System.Reflection

' The program's name and version (My.Application.Info, the About box).
<Assembly: AssemblyTitle("Dispatch")>
<Assembly: AssemblyDescription("Dispatch program for security and police departments")>
<Assembly: AssemblyProduct("Dispatch")>
<Assembly: AssemblyVersion("1.0.0.0")>
<Assembly: AssemblyFileVersion("1.0.0.0")>
' The tests drive the forms through their Friend controls.
<Assembly: Runtime.CompilerServices.InternalsVisibleTo("Dispatch.Tests")>
