namespace DordaLixInterface
{
    /// <summary>
    /// Loop supply setting; OFF is 0 and the default.
    /// </summary>
    public enum LoopSupplys
    {
        OFF,
        Supply24On,
        Supply24HART,
        Supply24FIELDBUS,
        Supply28HART
    }
}
