Imports System.Reflection
Imports System.Runtime.InteropServices

<Assembly: AssemblyTitle("LORVAVEX.MINETRA.Satelites.InfoSAT")>
<Assembly: AssemblyProduct("LORVAVEX.MINETRA.Satelites.InfoSAT")>
<Assembly: ComVisible(False)>
<Assembly: AssemblyVersion("1.0.0.0")>
<Assembly: AssemblyFileVersion("1.0.0.0")>
