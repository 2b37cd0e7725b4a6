using System;
using System.Collections.Generic;
using System.Linq;
using DordaLixInterface;

// The plug-in that CommonInterface loads by reflection: the selected device's DriverPath
// "Calibrator.Tests.dll" names this assembly, and the type looked up is "<name>.Driver".
namespace Calibrator.Tests
{
    public class Driver : IDriver, ICalibrator, IFiles
    {
        // Files of the one device this driver talks to, shared so a test can look at them.
        public static readonly Dictionary<string, byte[]> Files = new Dictionary<string, byte[]>();
        public static int Opens;

        private bool _connected;

        public CalibratorListItem[] ListDevicesOnLine() { return new CalibratorListItem[0]; }
        public DriverInfo GetDriverInfo() { return new DriverInfo { SupportedCalibrator = "CMXPPC" }; }
        public IFcIntF GetIFcIntF() { return null; }

        public void Open(CalibratorListItem calItem, ICallback callbackInterface) { _connected = true; Opens++; }
        public void Open(CalibratorListItem calItem, ICallback callbackInterface, int comPort) { Open(calItem, callbackInterface); }
        public void Close() { _connected = false; }
        public bool IsConnected() { return _connected; }
        public void SetDateAndTime() { }
        public void SetDateTime(DateTime date_time) { }
        public DateTime GetDatetime() { return DateTime.Now; }
        public DordaLixInterface.Calibrator GetCalibratorInfo() { throw new NotSupportedException(); }
        public void SetTemperatureScaling(TemperatureScales temperatureScale) { }

        public string[] GetFileList() { return Files.Keys.ToArray(); }
        public byte[] GetFileData(string fileName) { return Files[fileName]; }
        public void SetFileData(string fileName, byte[] data) { Files[fileName] = data; }
        public void RemoveFile(string fileName) { Files.Remove(fileName); }
    }
}
