Imports System.Reflection
Imports System.Runtime.InteropServices

<Assembly: AssemblyTitle("LORVAVEX.ESPIRIT.Layers.BAL")>
<Assembly: AssemblyProduct("LORVAVEX.ESPIRIT.Layers.BAL")>
<Assembly: ComVisible(False)>
<Assembly: AssemblyVersion("1.0.0.0")>
<Assembly: AssemblyFileVersion("1.0.0.0")>
