Imports System.Reflection
Imports System.Runtime.InteropServices

<Assembly: AssemblyTitle("LORVAVEX.MINETRA.Satelites.Dalvatix.eFacturasWinForms")>
<Assembly: AssemblyProduct("LORVAVEX.MINETRA.Satelites.Dalvatix.eFacturasWinForms")>
<Assembly: ComVisible(False)>
<Assembly: AssemblyVersion("1.0.0.0")>
<Assembly: AssemblyFileVersion("1.0.0.0")>
