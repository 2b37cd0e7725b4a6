/*
 * Three lock states for a result, numbered explicitly from 0 (DRAFT) to 2.
 */
namespace ValleRo.RenleRo {
    public enum ResultLockedStatus {       
        DRAFT = 0,
        APPROVED = 1,
        LOCKED = 2
    }
}
