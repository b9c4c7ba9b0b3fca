Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices

<Assembly: AssemblyTitle("ETC Reborn")>
<Assembly: AssemblyDescription("")>
<Assembly: AssemblyProduct("ETC Reborn")>
<Assembly: ComVisible(False)>

<Assembly: AssemblyVersion("1.0.0.0")>
<Assembly: AssemblyFileVersion("1.0.0.0")>

<Assembly: InternalsVisibleTo("ETCReborn.Tests")>
