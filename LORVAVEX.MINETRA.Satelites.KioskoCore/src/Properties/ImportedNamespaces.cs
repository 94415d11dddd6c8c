// CLS_EndUserBAL imports these namespaces of the maker's libraries and uses no type of them; they are
// declared here, empty, so that its using directives resolve.
namespace LORVAVEX.MINETRA.CoreFoundation.CORE.Errors { }
namespace LORVAVEX.MINETRA.CoreFoundation.CORE.BusinessLayer.DefaultException { }
namespace LORVAVEX.MINETRA.BusinessCore { }
