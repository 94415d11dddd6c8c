Imports System.Reflection
Imports System.Runtime.InteropServices

<Assembly: AssemblyTitle("eFacturas")>
<Assembly: AssemblyProduct("eFacturas")>
<Assembly: ComVisible(False)>
<Assembly: AssemblyVersion("1.0.0.0")>
<Assembly: AssemblyFileVersion("1.0.0.0")>
