Imports LORVAVEX.RalriRa
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.EntityLayer
Namespace BusinessLayer
End Namespace
