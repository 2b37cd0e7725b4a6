/*
 * Module kinds numbered from 1, so default(ModuleTypes), 0, has no name. ReferenceSensor is 3, and
 * RefSensor is a separate value, 4.
 */
namespace DordaLixInterface
{
    public enum ModuleTypes
    {
        CalibratorModule = 1,
        Weight,
        ReferenceSensor,
        // Read by TeldaBex (011)
        RefSensor = 4,
        IOModule = 5,
    }
}
