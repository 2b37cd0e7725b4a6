/*
 * Driver entry point: lists calibrators online, reports driver info, and returns an IFcIntF.
 */
namespace DordaLixInterface
{
    public interface IDriver
    {
        CalibratorListItem[] ListDevicesOnLine();
        DriverInfo GetDriverInfo();
        IFcIntF GetIFcIntF();
    }
}
