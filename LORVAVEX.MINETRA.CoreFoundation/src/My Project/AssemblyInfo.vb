Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices

<Assembly: AssemblyTitle("LORVAVEX.MINETRA.CoreFoundation")>
<Assembly: AssemblyProduct("LORVAVEX.MINETRA.CoreFoundation")>
<Assembly: ComVisible(False)>
<Assembly: InternalsVisibleTo("LORVAVEX.MINETRA.Satelites.Dalvatix.Core")>
<Assembly: InternalsVisibleTo("LORVAVEX.MINETRA.Satelites.KioskoCore")>
<Assembly: InternalsVisibleTo("LORVAVEX.MINETRA.Satelites.AuditaNET")>
<Assembly: AssemblyVersion("1.0.0.0")>
<Assembly: AssemblyFileVersion("1.0.0.0")>
