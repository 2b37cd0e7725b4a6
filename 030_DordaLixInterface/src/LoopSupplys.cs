/*
 * Loop supply settings. OFF is 0, the Supply24/Supply28 modes take 1–4, and External through
 * Not_Available continue one by one from 5 to 14.
 */
namespace DordaLixInterface
{
    public enum LoopSupplys
    {
        OFF,
        Supply24On,
        Supply24HART,
        Supply24FIELDBUS,
        Supply28HART,
        // Read by TeldaBex (011)
        External = 5,
        External_HighPowered = 6,
        External_Ripple = 7,
        Internal = 8,
        Internal_SenseWire = 9,
        Loop_Not_Powered = 10,
        Loop_Not_Powered_Equipm_Pow = 11,
        Loop_Powered = 12,
        Loop_Powered_Equipm_Pow = 13,
        Not_Available = 14,
    }
}
