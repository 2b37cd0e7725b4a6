/*
 * Identifies a sensor by symbol, with a subclass that also carries Callendar–Van Dusen
 * coefficients, limits and resolution. XmlInclude lets XmlSerializer store the subclass where
 * Sensor is declared. ToString returns the symbol, which is null when none is set.
 */
namespace DordaLixInterface {
    using System.Xml.Serialization;

    [XmlInclude(typeof(CallendarVanDusenDefinedSensor))]
    public class Sensor {
        public string Symbol;

        public Sensor () { }

        public Sensor (string symbol) {
            this.Symbol = symbol;
        }

        public override string ToString () {
            return Symbol;
        }
    }

    public sealed class CallendarVanDusenDefinedSensor : Sensor {
        public double R0;
        public double A;
        public double B;
        public double C;
        public double LowLimit;
        public double HighLimit;
        public ValueResolution Resolution;

        public CallendarVanDusenDefinedSensor () { }

        public CallendarVanDusenDefinedSensor (string symbol) {
            this.Symbol = symbol;
        }

        /// <summary>
        /// Two sensors are equal when symbol, R0, A, B, C and Resolution all match. LowLimit and
        /// HighLimit are not compared, and null or any other type gives false.
        /// </summary>
        public override bool Equals (object obj) {
            if (obj == null) {
                return false;
            }

            CallendarVanDusenDefinedSensor cvdSensor = obj as CallendarVanDusenDefinedSensor;
            if (cvdSensor == null) {
                return false;
            }
            return this.Symbol == cvdSensor.Symbol && this.R0 == cvdSensor.R0 && this.A == cvdSensor.A && this.B == cvdSensor.B && this.C == cvdSensor.C && this.Resolution == cvdSensor.Resolution;
        }

        public override int GetHashCode () {
            return base.GetHashCode();
        }
    }
}
