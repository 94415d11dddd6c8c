using System;
using System.Globalization;
using Humanizer;

namespace LORVAVEX.MINETRA.Satelites.AuditaNET.Core
{
    public static class Functions
    {
        /// <summary>
        /// An amount in Spanish words, as on Mexican documents: 1234.5 gives
        /// "MIL DOSCIENTOS TREINTA Y CUATRO PESOS 50/100 M.N.".
        /// </summary>
        public static string NumeroALetra(double Importe)
        {
            decimal amount = Math.Round((decimal)Math.Abs(Importe), 2);
            long pesos = (long)Math.Truncate(amount);
            int centavos = (int)((amount - pesos) * 100);
            string words = pesos.ToWords(new CultureInfo("es")).ToUpper(new CultureInfo("es-MX"));
            return string.Format("{0} PESOS {1:00}/100 M.N.", words, centavos);
        }
    }
}
