/*
 * Runs the embedded InitialScript and then uvwKioskoFactura against the given connection string
 * and returns true once both finish. Nothing here catches exceptions, so a failure reaches the
 * caller.
 */
using System;
using LORVAVEX.MINETRA.Satelites.KioskoCore.Properties;
using LORVAVEX.EVRERA.DataAccess;

namespace LORVAVEX.MINETRA.Satelites.KioskoCore.DataLayer
{
    class CLS_KioskoNet
    {
        public bool ExecuteSpecificScripts(String ConnectionString)
        {
            SqlHelper.ExecuteNonQuery(Resources.InitialScript, ConnectionString);
            SqlHelper.ExecuteNonQuery(Resources.uvwKioskoFactura, ConnectionString);
            return true;
        }
    }
}
