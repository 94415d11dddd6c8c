Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices

<Assembly: AssemblyTitle("LORVAVEX.MINETRA.Satelites.Dalvatix.Core")>
<Assembly: AssemblyProduct("LORVAVEX.MINETRA.Satelites.Dalvatix.Core")>
<Assembly: ComVisible(False)>
<Assembly: InternalsVisibleTo("LORVAVEX.MINETRA.Satelites.ReciboNETCore")>
<Assembly: AssemblyVersion("1.0.0.0")>
<Assembly: AssemblyFileVersion("1.0.0.0")>
