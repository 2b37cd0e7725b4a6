/*
 * Named, explicitly numbered image indexes for item kinds such as positions, devices, calibrators,
 * users, weight sets, results and work orders, with separate inactive and checkout variants.
 * Values run without gaps from 0 to 62, and UNDEFINED stands apart at 100.
 */
namespace ValleRo.RenleRo {

   /// <summary>
   /// The underlying type is byte, so every value must stay within 0 to 255.
   /// </summary>
   public enum ImageIndexes:byte {
    ITEM = 0,
    DATA = 1,
    FOLDER = 2,
    POS = 3,
    POS_DEV = 4,
    DEV = 5,
    DEV_POS = 6,
    DEV_MODEL = 7,
    SPARE = 8,
    FUNCT = 9,
    RESULT = 10,
    QUERY_DUE = 11,
    QUERY = 12,
    SET_POS = 13,
    SET_DEV = 14,
    NODE = 15,
    FREE = 16,
    MANUFACTUR = 17,
    CALIBRATOR = 18,
    CAL_MODEL = 19,
    MOD_MODEL_INT = 20,
    MOD_MODEL_EXT = 21,
    MOD_INT = 22,
    MOD_EXT = 23,
    USER = 24,
    USER_PROFILE = 25,
    USER_GROUP = 26,
    RANGE = 27,
    DOCUMENT = 28,
    /// <summary>
    /// The INACTIVE_ entries give inactive items their own numbers, separate from the active kinds
    /// above.
    /// </summary>
    INACTIVE_POS = 29,
    INACTIVE_POS_DEV = 30,
    INACTIVE_DEV = 31,
    INACTIVE_SPARE = 32,
    INACTIVE_ITEM = 33,
    INACTIVE_NODE = 34,
    INACTIVE_CALIBRATOR = 35,
    INACTIVE_MOD_INT = 36,
    INACTIVE_MOD_EXT = 37,
    INACTIVE_USER = 38,
    INACTIVE_DEV_POS = 39,
    INACTIVE_RESULT = 40,
    NEXT_RESULTS = 41,
    WEIGHT_SET = 42,
    WEIGHT = 43,
    INACTIVE_WEIGHT_SET = 44,
    INACTIVE_WEIGHT = 45,
    WEIGHT_SET_MODEL = 46,
    WEIGHT_MODEL = 47,
    /// <summary>
    /// Checkout variants of positions, devices and spares, both active and inactive, occupy 48 to
    /// 57.
    /// </summary>
    POS_DEV_CHECKOUT = 48,
    DEV_CHECKOUT = 49,
    DEV_POS_CHECKOUT = 50,
    SPARE_CHECKOUT = 51,
    POS_CHECKOUT = 52,
    INACTIVE_POS_DEV_CHECKOUT = 53,
    INACTIVE_DEV_CHECKOUT = 54,
    INACTIVE_DEV_POS_CHECKOUT = 55,
    INACTIVE_SPARE_CHECKOUT = 56,
    INACTIVE_POS_CHECKOUT = 57,
    WORK_ORDERS_FOLDER = 58,
    WORK_ORDER = 59,
    RESULT_LOCK =60,
    RESULT_APPROVE=61,
    EMPTY = 62,
    /// <summary>
    /// The gap from 63 to 99 keeps UNDEFINED apart from the contiguous run, so an entry added after
    /// EMPTY does not take its number.
    /// </summary>
    UNDEFINED = 100
}

}
