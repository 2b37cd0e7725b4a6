/*
 * Checks how DbIOCalibrator maps stored values to objects. The static Create maps a type code and
 * a flag to a module class. The nonpublic GetMeasSensorDta builds a sensor from a data reader
 * already on its row. SensorRow builds that row with the thermocouple type, temperature scale and
 * unit fixed, and ReadSensor moves a reader onto it and calls the method on a calibrator made
 * without its constructor.
 */
using System;
using System.Data;
using System.Reflection;
using System.Runtime.Serialization;
using ValtaRa;
using WelmeRex;
using Xunit;
using Constants = ValtaRa.Constants;

namespace WelmeRex.Tests
{
    /// <summary>
    /// DbIOCalibrator turns stored rows into modules and sensors. The OleDb classes can't be made
    /// here (Mono), so the calibrator is created without its constructor, which only builds commands.
    /// </summary>
    public class CalibratorReadTests
    {
        /// <summary>
        /// Each call gives a new object with every field at its default, so no commands are built.
        /// </summary>
        static DbIOCalibrator NewCalibratorIO()
        {
            return (DbIOCalibrator)FormatterServices.GetUninitializedObject(typeof(DbIOCalibrator));
        }

        static MeasSensor ReadSensor(DataTable row)
        {
            // GetMethod returns null if the name no longer matches, and the Invoke below then
            // throws NullReferenceException.
            MethodInfo read = typeof(DbIOCalibrator).GetMethod("GetMeasSensorDta", BindingFlags.Instance | BindingFlags.NonPublic);
            using (IDataReader rdr = row.CreateDataReader())
            {
                // Reading a column before Read throws; if the table has no row, the test fails
                // here instead.
                Assert.True(rdr.Read());
                // The result is cast to MeasSensor; the callers cast it on to SensorTC.
                return (MeasSensor)read.Invoke(NewCalibratorIO(), new object[] { rdr });
            }
        }

        /// <summary>
        /// Rows.Add fills columns by position, so the values below must stay in the order of the
        /// column names.
        /// </summary>
        static DataTable SensorRow(int family, int rjMode, object rjValue, object extFamily, object extType, object extWires)
        {
            var t = new DataTable();
            foreach (string c in new[] { "SNSRFAMILY", "SNSRTYPE", "TEMPSCALECODE", "RJMODE", "RJVALUE", "RJUNITCODE", "EXTSNSRFAMILY", "EXTSNSRTYPE", "EXTWIRECOUNTCODE" })
                t.Columns.Add(c, typeof(object));
            // Type TC_K, scale ITS90 and unit DEG_C are fixed; family, reference junction mode and
            // value, and the external sensor columns come from the caller, with DBNull.Value where
            // a case leaves them empty.
            t.Rows.Add(family, (int)Constants.Sensors.TC_K, (int)Constants.TempScales.ITS90, rjMode, rjValue, (int)Constants.Units.DEG_C, extFamily, extType, extWires);
            return t;
        }

        [Fact]
        public void StoredModuleTypeCodeGivesTheModuleKind()
        {
            // The TYPECODE that SaveModule writes (ModuleTypes) is what Create reads back.
            Assert.IsType<Weight>(DbIOCalibrator.Create(1, 2, (int)Constants.ModuleTypes.WEIGHT, false));
            // For REFERENCE the flag decides the class: true gives RefSensor, false gives RefXMTR.
            Assert.IsType<RefSensor>(DbIOCalibrator.Create(1, 2, (int)Constants.ModuleTypes.REFERENCE, true));
            Assert.IsType<RefXMTR>(DbIOCalibrator.Create(1, 2, (int)Constants.ModuleTypes.REFERENCE, false));
            Assert.IsType<MeasModule>(DbIOCalibrator.Create(1, 2, (int)Constants.ModuleTypes.MEASUREMENT, false));
            // A CNTRLDEV code gives no module.
            Assert.Null(DbIOCalibrator.Create(1, 2, (int)Constants.ModuleTypes.CNTRLDEV, false));
        }

        [Fact]
        public void ThermocoupleRowReadsItsReferenceJunction()
        {
            // Manual mode keeps RJVALUE 23.5 as the junction temperature in the row's RJUNITCODE,
            // DEG_C.
            var manual = (SensorTC)ReadSensor(SensorRow((int)Constants.SensorFamilies.TC, (int)Constants.RJModes.MANUAL, 23.5, DBNull.Value, DBNull.Value, DBNull.Value));
            var rj = Assert.IsType<ManualRJ>(manual.RJ);
            Assert.Equal(23.5, (double)rj.Temperature.Value);
            Assert.Equal(Constants.Units.DEG_C, rj.Temperature.UnitCode);
            Assert.Equal(Constants.TempScales.ITS90, manual.TempScale);

            // External mode ignores RJVALUE and builds the junction sensor from the EXT columns:
            // an RTD with 4 wires.
            var external = (SensorTC)ReadSensor(SensorRow((int)Constants.SensorFamilies.TC, (int)Constants.RJModes.EXTERNAL, DBNull.Value, (int)Constants.SensorFamilies.RTD, (int)Constants.Sensors.RTD_PT100_385, 4));
            var ext = Assert.IsType<ExternalRJ>(external.RJ);
            Assert.Equal(4, Assert.IsType<SensorRTD>(ext.Sensor).WiresNbr);

            // A mode of 0 with every junction column null gives a junction whose mode is
            // UNDEFINED.
            var none = (SensorTC)ReadSensor(SensorRow((int)Constants.SensorFamilies.TC, 0, DBNull.Value, DBNull.Value, DBNull.Value, DBNull.Value));
            Assert.Equal((int)Constants.RJModes.UNDEFINED, none.RJ.Mode);
        }
    }
}
