/*
 * Holds fixed string keys, one for each stored item, so the code that saves an item and the code
 * that reads it can share one key text instead of repeating literals. Each value is spelled the
 * same as its constant's name.
 */
namespace LORVAVEX.MINETRA.Satelites.KioskoCore.EntityObjects
{
    public class CLS_SessionVariables
    {
        public const string ConnStringObject = "ConnStringObject";
        public const string Operation = "Operation";
        public const string User = "User";
        public const string UserId = "UserId";
        public const string AdminUserId = "AdminUserId";
        public const string ActualCategory = "ActualCategory";
        public const string DalvatixConnectionObject = "DalvatixConnectionObject";
        public const string PrefacturaInfo = "PrefacturaInfo";
        public const string GenericOperationInfo = "GenericOperationInfo";
        public const string EmisorInfo = "EmisorInfo";
        public const string AdminUser = "AdminUser";
        public const string ClientId = "ClientId";

    }
}
