using System.Reflection;
using System.Runtime.InteropServices;

[assembly: AssemblyTitle("LORVAVEX.MINETRA.Satelites.KioskoCore")]
[assembly: AssemblyProduct("LORVAVEX.MINETRA.Satelites.KioskoCore")]
[assembly: ComVisible(false)]
[assembly: AssemblyVersion("1.0.0.0")]
[assembly: AssemblyFileVersion("1.0.0.0")]
