using System;
using System.ComponentModel;
using System.Linq;
using Xunit;

namespace WelmeRex.Tests
{
    /// <summary>
    /// The DbIO components read part of their SQL from their resources when they are built; a
    /// text that is missing makes the constructor throw. One command of each component is checked,
    /// with the number of "?" its designer code gives parameters for.
    /// </summary>
    public class CommandTextTests
    {
        [Theory]
        [InlineData(typeof(DbIOCalibrator), "cmdInsertCalModule", 20)]
        [InlineData(typeof(DbIODevice), "cmdInsertDevice", 25)]
        [InlineData(typeof(DbIOInstrument), "cmdUpdateEntity", 20)]
        [InlineData(typeof(DbIOPerson), "cmdCheckDevAccessibility", 2)]
        [InlineData(typeof(DbIOPosition), "cmdInsertPosition", 29)]
        [InlineData(typeof(DbIOCalProcedureExt), "cmdGetPosProcedureCodes", 2)]
        [InlineData(typeof(DbIODeviceExt), "cmdUpdateDevice", 20)]
        [InlineData(typeof(DbIOGeneralExt), "cmdInsertATRow", 19)]
        [InlineData(typeof(DbIOInstrumentExt), "cmdGetFunctionJoint", 2)]
        [InlineData(typeof(DbIOPositionExt), "cmdUpdatePosition", 25)]
        [InlineData(typeof(DbIOResultExt), "cmdGetEventCodes", 2)]
        [InlineData(typeof(DbIOWorkOrderExt), "cmdGetDevWorkOrders", 1)]
        public void ComponentFindsItsCommandText(Type component, string command, int parameters)
        {
            string sql = new ComponentResourceManager(component).GetString(command + ".CommandText");
            Assert.NotNull(sql);
            Assert.Equal(parameters, sql.Count(c => c == '?'));
        }
    }
}
