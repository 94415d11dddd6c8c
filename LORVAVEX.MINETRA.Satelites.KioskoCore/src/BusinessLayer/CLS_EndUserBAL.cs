/*
 * Creates and sends the kiosk welcome email from a stored template. VerifyWelcomeUserTemplate
 * looks the template up by the fixed name WelcomeUserKioskoEmail and saves a default one if the
 * lookup returns null. SendWelcomeUserTemplate reads the same template, fills its placeholders
 * from the contact and the module configuration, and mails it to the contact's one address. Both
 * methods use ConnectionString, which the constructor sets, and a send finds nothing to mail until
 * a template has been saved.
 */
using System;
using System.Linq;
using System.Net;
using LORVAVEX.MINETRA.CoreFoundation.CORE.Errors;
using LORVAVEX.MINETRA.CoreFoundation.CORE.BusinessLayer.DefaultException;
//Data-Infostore
using LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks;
using LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks;
//Infostore Interno
using LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks;
using LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks;

using LORVAVEX.MINETRA.CoreFoundation.Estuder.BusinessLayer;
using LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects;
/** Namespace referidos al BusinessCore **/
using LORVAVEX.MINETRA.BusinessCore;

namespace LORVAVEX.MINETRA.Satelites.KioskoCore.BusinessLayer
{
    public class CLS_EndUserBAL
    {
        /// <summary>
        /// This one name is used for the lookup, for the default record and for the send, so all
        /// three refer to the same stored template.
        /// </summary>
        public const String WelcomeUserKioskoEmail = "BienvenidoAKiosko";

        public string ConnectionString { get; set; }

        public CLS_EndUserBAL()
        {
            // ConnectionString stays null when the global config is missing or its connection
            // string is empty, and the template calls then get that null.
            if (!(LORVAVEX.PROCNASA.GLOBAL.CONFIG == null || String.IsNullOrEmpty(LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString)))
                this.ConnectionString = LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString;
        }

        public bool VerifyWelcomeUserTemplate()
        {
            CLS_EmailTemplate EmailTemplateBAL = new CLS_EmailTemplate { ConnectionString = this.ConnectionString };
            CLS_EmailTemplateInfo EmailInfo = EmailTemplateBAL.GetEmailTemplate(WelcomeUserKioskoEmail);

            // Only a missing template is created. An existing one is kept with any edits, and the
            // method returns true either way.
            if (EmailInfo == null)
            {
                EmailInfo = new CLS_EmailTemplateInfo();
                EmailInfo.Name          = WelcomeUserKioskoEmail;
                // The {@...} tokens are swapped by plain string Replace in
                // SendWelcomeUserTemplate, so their spelling must match there exactly.
                EmailInfo.DisplayName   = @"{@CompanyName}";
                EmailInfo.EmailSender   = @"monitor@mailer.example";
                EmailInfo.Subject       = @"{@CompanyName} - Bienvenido al sistema";
                EmailInfo.Body          = @"<center><img src=""http://www.images-host.example/imagenes/Kioskologo.png"" width=500 height=75><BR><p>Hola, {@ContactName}<p><br><p>Le damos la más cordial bienvenida al KioskoNet. Con su usuario y contraseña podrá tener acceso a más opciones dentro de la navegación del sistema.<p><br><p>Sus Datos para acceso son:<p><table border=""0"" width=500><tr><td width=50%><b>Usuario:</b></td><td width=50%>{@UserName}</td></tr><tr><td width=50%><b>Password:</b></td><td width=50%>{@Password}</td></tr></table><BR><BR><center>Gracias por usar nuestros servicios.<h6>Terminos y Condiciones de uso: <a href=http://www.terms-portal.example>www.terms-portal.example</a><BR>Derechos Reservados</h6></center>";

                EmailTemplateBAL.Save(EmailInfo);
            }
            return true;
        }

        public bool SendWelcomeUserTemplate(CLS_ContactUserInfo ContactInfo, CLS_EstuderConfigurationInfo GeneralConfigInfo)
        {
            if (ContactInfo == null)
                throw new Exception("No recibi los datos del usuario.");
            if (GeneralConfigInfo == null)
                throw new Exception("No recibí la configuracion general del modulo");

            CLS_EmailTemplate EmailTemplateBAL = new CLS_EmailTemplate { ConnectionString = this.ConnectionString };
            CLS_EmailTemplateInfo EmailInfo = EmailTemplateBAL.GetEmailTemplate(WelcomeUserKioskoEmail);

            // A template with Id 0 or less counts as unsaved, so nothing is sent, yet the method
            // still returns true.
            if (EmailInfo != null && EmailInfo.Id > 0)
            {
                // The company name falls back to KioskoNet when ClientName is null or empty. The
                // display name and subject get the raw text, but the HTML body gets it encoded, so
                // a ClientName of A&B appears there as A&amp;B.
                EmailInfo.DisplayName   = EmailInfo.DisplayName.Replace(@"{@CompanyName}", !String.IsNullOrEmpty(GeneralConfigInfo.ClientName) ? GeneralConfigInfo.ClientName : "KioskoNet");
                EmailInfo.Subject       = EmailInfo.Subject.Replace(@"{@CompanyName}", !String.IsNullOrEmpty(GeneralConfigInfo.ClientName) ? GeneralConfigInfo.ClientName : "KioskoNet");
                EmailInfo.Body          = EmailInfo.Body.Replace(@"{@CompanyName}", WebUtility.HtmlEncode(!String.IsNullOrEmpty(GeneralConfigInfo.ClientName) ? GeneralConfigInfo.ClientName : "KioskoNet"));

                // Contact values are HTML-encoded before they go into the body, so any markup
                // characters in them show as text.
                EmailInfo.Body          = EmailInfo.Body.Replace(@"{@ContactName}", WebUtility.HtmlEncode(ContactInfo.Name));
                EmailInfo.Body          = EmailInfo.Body.Replace(@"{@UserName}", WebUtility.HtmlEncode(ContactInfo.UserName));
                EmailInfo.Body          = EmailInfo.Body.Replace(@"{@Password}", WebUtility.HtmlEncode(ContactInfo.Password));
                string[] emails         = new string[1] { ContactInfo.Email };

                EmailTemplateBAL.SendEmail(EmailInfo, emails.ToList(), GeneralConfigInfo);
            }
            return true;
        }
    }
}
