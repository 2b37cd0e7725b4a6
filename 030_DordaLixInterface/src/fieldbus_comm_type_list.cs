/*
 * Fieldbus protocol codes 0–2, with MAX at 3, equal to the number of protocols listed before it.
 */
namespace DordaLixInterface
{
    public enum fieldbus_comm_type_list
    {
        FIELDBUS_H1,
        PROFIBUS_PA,
        HART,
        MAX
    }
}
