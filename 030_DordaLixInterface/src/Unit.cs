/*
 * Names a unit by symbol. DefinedUnit adds a base unit symbol and a conversion factor, and gives
 * value equality with a matching hash.
 */
namespace DordaLixInterface {
    using System.Xml.Serialization;

    [XmlInclude(typeof(DefinedUnit))]
    public class Unit {
        public string Symbol;

        public Unit () { }

        public Unit (string symbol) {
            this.Symbol = symbol;
        }

        public override string ToString () {
            return Symbol;
        }
    }

    public sealed class DefinedUnit : Unit {
        public string BaseUnitSymbol;
        public double Factor;

        /// <summary>
        /// Equal only for the same runtime type with identical symbol, factor and base symbol; the
        /// factor is compared exactly as a double.
        /// </summary>
        public override bool Equals (object obj) {
            if (obj == null || (this.GetType () != obj.GetType ())) {
                return false;
            }

            if (this.Symbol != ((DefinedUnit)obj).Symbol) {
                return false;
            }
            if (this.Factor != ((DefinedUnit)obj).Factor) {
                return false;
            }
            if (this.BaseUnitSymbol != ((DefinedUnit)obj).BaseUnitSymbol) {
                return false;
            }
            return true;
        }

        /// <summary>
        /// Mixes the same three fields that Equals compares, so equal units get equal hashes;
        /// unchecked lets the multiplication wrap instead of throwing.
        /// </summary>
        public override int GetHashCode () {
            unchecked {
                int hash = 17;
                hash = hash * 31 + (this.Symbol == null ? 0 : this.Symbol.GetHashCode ());
                hash = hash * 31 + this.Factor.GetHashCode ();
                hash = hash * 31 + (this.BaseUnitSymbol == null ? 0 : this.BaseUnitSymbol.GetHashCode ());
                return hash;
            }
        }
    }
}
