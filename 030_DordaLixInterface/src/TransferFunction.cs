/*
 * Models how an instrument maps input to output in one of three forms: a fixed function chosen
 * from an enum, a switch carrying no data, or a free, named table of points with an interpolation
 * mode. XmlInclude lets XmlSerializer handle each subclass where TransferFunction is declared.
 */
namespace DordaLixInterface {
    using System.Collections.Generic;
    using System.Xml.Serialization;

    [XmlInclude(typeof(TransferFunctionFixed))]
    [XmlInclude(typeof(TransferFunctionSwitch))]
    [XmlInclude(typeof(TransferFunctionFree))]
    public abstract class TransferFunction { }

    public sealed class TransferFunctionFixed : TransferFunction {
        public TransferFunctionFixed () { }

        public TransferFunctionFixed (TransferFunctions function) {
            this.Function = function;
        }

        public TransferFunctions Function;
    }

    public sealed class TransferFunctionSwitch : TransferFunction { }

    public sealed class TransferFunctionFree : TransferFunction {
        public TransferFunctionFree () { }
        public string Name;
        public InterpolationModes InterpolationMode;
        /// <summary>
        /// The constructor does not create this list, so it stays null until assigned.
        /// </summary>
        public List<TransferPoint> TransferPoints;
    }

    public sealed class TransferPoint {
        public TransferPoint () { }

        /// <summary>
        /// Stores both numbers with 7 significant digits. For example, input 1.23456789 gets
        /// resolution 6 and reads back as 1.234568.
        /// </summary>
        public TransferPoint (double input, double output) {
            this.Input = new Value (input);
            this.Output = new Value (output);
            this.Input.SetSignificantNumbers (7);
            this.Output.SetSignificantNumbers (7);
        }

        public Value Input;
        public Value Output;

        /// <summary>
        /// Compares input and output as Values, so each side is rounded to its resolution first.
        /// </summary>
        public override bool Equals (object obj) {
            if (!(obj is TransferPoint)) {
                return false;
            }
            return ((TransferPoint)obj).Input.Equals (this.Input) && ((TransferPoint)obj).Output.Equals (this.Output);
        }

        public override int GetHashCode () {
            return base.GetHashCode ();
        }
    }
}
