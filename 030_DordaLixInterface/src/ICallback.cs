/*
 * A store of user-defined string data by key, handed to a calibrator through ICalibrator.Open.
 */
namespace DordaLixInterface
{
    public interface ICallback
    {
        string GetUserDefinedData(string sKey);
        string[] GetUserDefinedKeys();
        bool RemoveUserDefinedData(string sKey);
        void SetUserDefinedData(string sKey, string sValue);
    }
}
