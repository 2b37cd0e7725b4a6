/*
 * Connection and clock contract for a calibrator. Open takes a calibrator list entry and an
 * ICallback, optionally with a port number, and Close ends the session. The other calls query the
 * connection, info and date/time, or set the temperature scale.
 */
using System;

namespace DordaLixInterface
{
    public interface ICalibrator
    {
        void Open(CalibratorListItem calItem, ICallback callbackInterface);
        void Open(CalibratorListItem calItem, ICallback callbackInterface, int comPort);
        void Close();
        bool IsConnected();
        void SetDateAndTime();		// Using computer clock
        void SetDateTime(DateTime date_time);
        DateTime GetDatetime();
        Calibrator GetCalibratorInfo();
        void SetTemperatureScaling(TemperatureScales temperatureScale);
    }
}
