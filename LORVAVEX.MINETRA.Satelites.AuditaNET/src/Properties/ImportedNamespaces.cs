// The screens import these namespaces of the maker's libraries and use no type of them; they are declared
// here, empty, so that their using directives resolve.
namespace LORVAVEX.MINETRA.CoreFoundation.Chk_Net.EntityObjects { }
namespace LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.Paper { }
namespace LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.Paper { }
namespace LORVAVEX.MINETRA.WinForms.Common.Eventargs { }
namespace LORVAVEX.MINETRA.Satelites.AuditaNET.Core.EntityObjects.Electronic { }
namespace NASAV3.MINETRA.Integration { }
namespace CompanyAddIn { }
