Imports System.Reflection
Imports System.Runtime.InteropServices

<Assembly: AssemblyTitle("LORVAVEX.PROCNASA")>
<Assembly: AssemblyProduct("LORVAVEX.PROCNASA")>
<Assembly: ComVisible(False)>
<Assembly: AssemblyVersion("1.0.0.0")>
<Assembly: AssemblyFileVersion("1.0.0.0")>
