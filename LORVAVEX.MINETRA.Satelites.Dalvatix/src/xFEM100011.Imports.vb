Imports DevExpress.XtraEditors
Imports LORVAVEX.MINETRA.CHK_NETCore
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.CFD20
Imports DevExpress.XtraReports.UI
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.Classes
Imports LORVAVEX.MINETRA.Presentation
Imports LORVAVEX.MINETRA.Logic
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.MINETRA
Imports LORVAVEX.MINETRA.Comun
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.Presentation
Imports LORVAVEX.MINETRA.Logic.Impresion
Imports System.Data.SqlClient
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.FacturacionCFDIv33
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.Complementos

Partial Public Class xFEM100011
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm
End Class
