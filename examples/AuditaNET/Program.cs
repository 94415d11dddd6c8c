using System;
using System.Globalization;
using System.Threading;
using System.Windows.Forms;
using LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer;
using LORVAVEX.MINETRA.WinForms;
using LORVAVEX.PROCNASA;
using LORVAVEX.PROCNASA.BusinessLayer;
using LORVAVEX.PROCNASA.Classes;

namespace AuditaNET
{
    /// <summary>
    /// Example of what AuditaNET's own program (a satellite program that is not here) does for its
    /// screens, and no more: it reads the settings as the program does, signs the user in, hands in
    /// the client of the licence web service (the program's SOAP client) and shows the screen asked
    /// for, its status bar filled.
    /// Usage: AuditaNET.exe login password [xANC110012|xANP100017]
    /// </summary>
    static class Program
    {
        [STAThread]
        static int Main(string[] args)
        {
            Thread.CurrentThread.CurrentCulture = new CultureInfo("es-MX");
            GLOBAL.CONFIG = new CLS_Config99("Lorvavex");
            GLOBAL.CONFIG.Read();
            GLOBAL.CONFIG.CONN_STRING_SIST = GLOBAL.CONFIG.EstuderConnectionString;
            GLOBAL.CONFIG.CONN_STRING_PASS = GLOBAL.CONFIG.PassConnectionString;
            GLOBAL.CONFIG.CONN_STRING_BOOK = GLOBAL.CONFIG.SystemConnectionString;
            if (args.Length < 2 || !CLS_USUARIO.ExistUsuario_(args[0], args[1]))
            {
                Console.Error.WriteLine("No existe el usuario");
                return 1;
            }
            GLOBAL.gUsuario = CLS_USUARIO.GetUsuaurioByLogin_(args[0]);
            CLS_LicenseServiceProxy.ServiceFactory = () => new LORVAVEX.MINETRA.Satelites.Dalvatix.mx.com.minetra.www.Service();

            eBookGeneralRibbonForm screen;
            if (args.Length > 2 && args[2] == "xANP100017")
                screen = new Forms.Paper.xANP100017();
            else
                screen = new Forms.xANC110012 { OrigenSeleccionado = "Recibos de Nómina" };
            screen.FormNameBarStaticItem.Caption = screen.Name;
            screen.VersionBarStaticItem.Caption = Application.ProductVersion;
            screen.UserNameBarStaticItem.Caption = GLOBAL.gUsuario.Nombre;
            Application.Run(screen);
            return 0;
        }
    }
}
