using System.Runtime.InteropServices;

namespace AuditaNET.Classes
{
    public class CLS_Internet
    {

        /// <summary>
        /// Funcion para indicar si existe una conexión un Internet activa
        /// </summary>
        

        [DllImport("wininet.dll")]
        private static extern bool InternetGetConnectedState(out int description, int reservedValue);

        /// <summary>
        /// Returns the WinINet result as is; the connection flags written to outval are discarded,
        /// so only whether a connection exists is reported.
        /// </summary>
        public static bool isConnectedtoInternet()
        {
            int outval = 0;
            return InternetGetConnectedState(out outval, 0);

        }

    }
}
