Imports System.Reflection
Imports System.Runtime.InteropServices

<Assembly: AssemblyTitle("CybeLio")>
<Assembly: AssemblyDescription("")>
<Assembly: AssemblyProduct("CybeLio")>
<Assembly: ComVisible(False)>
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("CybeLio.Tests")>

<Assembly: AssemblyVersion("1.0.0.0")>
<Assembly: AssemblyFileVersion("1.0.0.0")>
