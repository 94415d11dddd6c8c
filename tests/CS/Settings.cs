using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text;
using LORVAVEX.PROCNASA;
using LORVAVEX.PROCNASA.BusinessLayer;
using LORVAVEX.PROCNASA.Classes;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace LORVAVEX.Tests
{
    /// <summary>
    /// What the program sets at sign-in, which the tests set themselves (behind the licence check):
    /// the settings of this machine (Lorvavex.config.xml) and the signed-in user.
    /// </summary>
    internal static class Settings
    {
        public static void SignIn()
        {
            GLOBAL.CONFIG = new CLS_Config99("Lorvavex");
            GLOBAL.CONFIG.Read();
            GLOBAL.gUsuario = new CLS_USUARIO { ID = 1, Login = "prueba", Nombre = "Usuario de prueba" };
        }

        /// <summary>
        /// The client's mail server is the SMTP sink of this machine (the VB tests may set it at the same
        /// time, to the same sink).
        /// </summary>
        public static void MailServer()
        {
            string estuder = GLOBAL.CONFIG.EstuderConnectionString;
            if (Convert.ToInt32(LORVAVEX.PROCNASA.DataAccess.SqlHelper.ExecuteScalar("SELECT COUNT(*) FROM dbClientConfiguration WHERE SmtpServer = '127.0.0.1'", estuder)) == 0)
                LORVAVEX.PROCNASA.DataAccess.SqlHelper.ExecuteNonQuery("INSERT INTO dbClientConfiguration (ClientName, SmtpServer, SmtpPort, SmtpLogin, SmtpSSL) VALUES ('Pruebas', '127.0.0.1', " +
                    Environment.GetEnvironmentVariable("SMTP_PORT") + ", 'facturas@example.com', 0)", estuder);
        }

        /// <summary>
        /// The messages the SMTP sink received (run/mail), each as its headers and its body decoded.
        /// </summary>
        public static IEnumerable<string> Mails()
        {
            foreach (string file in Directory.GetFiles(Path.Combine(Environment.GetEnvironmentVariable("SMTP_MAILDIR"), "new")))
            {
                string text = File.ReadAllText(file);
                int body = text.IndexOf("\n\n");
                if (body > 0 && text.Substring(0, body).Contains("Content-Transfer-Encoding: base64"))
                    text = text.Substring(0, body) + "\n\n" + Encoding.UTF8.GetString(Convert.FromBase64String(text.Substring(body + 2)));
                yield return text;
            }
        }
    }
}
