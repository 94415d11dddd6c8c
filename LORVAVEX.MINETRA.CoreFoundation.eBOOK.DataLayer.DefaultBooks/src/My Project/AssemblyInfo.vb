Imports System.Reflection
Imports System.Runtime.InteropServices

<Assembly: AssemblyTitle("LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.DefaultBooks")>
<Assembly: AssemblyProduct("LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.DefaultBooks")>
<Assembly: ComVisible(False)>
<Assembly: AssemblyVersion("1.0.0.0")>
<Assembly: AssemblyFileVersion("1.0.0.0")>
