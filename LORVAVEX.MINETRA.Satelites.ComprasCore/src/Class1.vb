' Declares an empty public class with no members, alongside imports of the eBook, SqlClient and
' satellite layers.
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports System.Data.SqlClient

Imports LORVAVEX.MINETRA.Satelites.UtilMerge
Imports LORVAVEX.MINETRA.Satelites.ComprasCore.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.ComprasCore.DataLayer

Public Class Class1

End Class
