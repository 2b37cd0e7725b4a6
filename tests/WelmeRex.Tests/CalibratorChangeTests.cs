/*
 * Checks that a calibrator or module whose stored row differs only in TRACEDOC is reported as
 * changed, by calling the nonpublic comparison methods through reflection. Stored turns
 * alternating column names and values into a one-row DataSet that stands in for the stored row.
 * Invoke runs the named method on a calibrator made without its constructor and returns the
 * method's bool answer.
 */
using System;
using System.Collections;
using System.Data;
using System.Reflection;
using System.Runtime.Serialization;
using PrivoTia;
using Xunit;

namespace WelmeRex.Tests
{
    /// <summary>
    /// A calibrator or module received again is saved only when the comparison with its stored row
    /// reports a change. The calibrator is created without its constructor, which only builds
    /// commands (no OleDb on Mono); these paths read the stored row from a DataSet.
    /// </summary>
    public class CalibratorChangeTests
    {
        static readonly DateTime NoDate = new DateTime(1900, 1, 1);

        /// <summary>
        /// The args go to the method in order and its result is cast to bool, so only methods
        /// returning bool can be named; an exception thrown inside arrives wrapped in
        /// TargetInvocationException.
        /// </summary>
        static bool Invoke(string method, params object[] args)
        {
            var io = (DbIOCalibrator)FormatterServices.GetUninitializedObject(typeof(DbIOCalibrator));
            // With no constructor run, every field is null, so _LogRows gets an empty list before
            // the method runs.
            typeof(DbIOCalibrator).GetField("_LogRows", BindingFlags.Instance | BindingFlags.NonPublic).SetValue(io, new ArrayList());
            return (bool)typeof(DbIOCalibrator).GetMethod(method, BindingFlags.Instance | BindingFlags.NonPublic).Invoke(io, args);
        }

        /// <summary>
        /// Even positions are column names and the following odd positions their values, so
        /// ("SERNO", "123") gives a column SERNO holding "123"; an odd count of arguments throws
        /// IndexOutOfRangeException in the second loop.
        /// </summary>
        static DataSet Stored(params object[] columnsAndValues)
        {
            var t = new DataTable();
            for (int i = 0; i < columnsAndValues.Length; i += 2)
                t.Columns.Add((string)columnsAndValues[i], typeof(object));
            var row = t.NewRow();
            for (int i = 0; i < columnsAndValues.Length; i += 2)
                row[(string)columnsAndValues[i]] = columnsAndValues[i + 1];
            t.Rows.Add(row);
            var ds = new DataSet();
            ds.Tables.Add(t);
            return ds;
        }

        [Fact]
        public void NewCertificationOfAnOtherwiseUnchangedBxCalibratorIsSaved()
        {
            var calib = new BxCalibrator { CalibrationDate = NoDate, DueDate = NoDate };
            calib.Model = "M1";
            calib.SerialNbr = "123";
            calib.Certification = "CERT-2";
            // The model code 7 and serial "123" match the calibrator, so only the certification,
            // CERT-1 stored against CERT-2 received, differs.
            DataSet stored = Stored("CALMODELCODE", 7, "SERNO", "123", "TRACEDOC", "CERT-1");

            Assert.True(Invoke("CheckCalDataChanged", stored, calib, 7, null, null));
        }

        [Fact]
        public void NewCertificationOfAnOtherwiseUnchangedBxModuleIsSaved()
        {
            var module = new BxModule(3, 5) { CalibrationDate = NoDate, DueDate = NoDate };
            module.SerialNbr = "456";
            module.Certification = "CERT-2";
            DataSet stored = Stored("CALIBRATORCODE", 9, "MODMODELCODE", 5, "SERNO", "456", "TRACEDOC", "CERT-1");
            // A separate model table in which model 5, the module's model, has EXTERNALMODULE
            // false.
            DataSet modelCache = Stored("CODE", 5, "EXTERNALMODULE", false);

            Assert.True(Invoke("CheckModDataChanged", stored, 9, 5, module, null, null, modelCache));
        }
    }
}
