/*
 * Stores numbered, labelled user-defined fields of four kinds: text, boolean, float and selection
 * index. The base keeps the value as object. Each subclass hides it with a typed property that
 * casts on read, writes through to the same object, and uses its own XML element name.
 * UserDefinedFieldList finds a field by number.
 */
namespace DordaLixInterface {
    using System.Collections.Generic;
    using System.Xml.Serialization;

    public class UserDefinedFieldList : List<UserDefinedFieldBase> {
        /// <summary>
        /// Returns the first field with that number, skipping null entries, or null when none
        /// matches.
        /// </summary>
        public UserDefinedFieldBase GetByNumber (int number) {
            foreach (UserDefinedFieldBase baseField in this) {
                if (baseField != null && baseField.Number == number)
                    return baseField;
            }
            return null;
        }
    }

    [XmlInclude(typeof(UserDefinedFieldText))]
    [XmlInclude(typeof(UserDefinedFieldBoolean))]
    [XmlInclude(typeof(UserDefinedFieldFloat))]
    [XmlInclude(typeof(UserDefinedFieldSelections))]
    public abstract class UserDefinedFieldBase {
        public int Number;
        public string Label;

        /// <summary>
        /// Shared storage for every subclass; putting a value of another type here makes the typed
        /// getter throw InvalidCastException.
        /// </summary>
        public object Value;
    }

    public class UserDefinedFieldText : UserDefinedFieldBase {
        public int MaxLenght;

        public UserDefinedFieldText () { }

        public UserDefinedFieldText (int number, string label, string value) {
            this.Number = number;
            this.Label = label;
            this.Value = value;
        }

        [XmlElement(ElementName = "NameValue")]
        public new string Value {
            get {
                return (string)base.Value;
            }
            set {
                base.Value = value;
            }
        }
    }

    public class UserDefinedFieldBoolean : UserDefinedFieldBase {
        public int MaxLenght;

        public UserDefinedFieldBoolean () { }

        public UserDefinedFieldBoolean (int number, string label, bool value) {
            this.Number = number;
            this.Label = label;
            this.Value = value;
        }

        /// <summary>
        /// Reading this while the stored object is null, as after the parameterless constructor,
        /// throws NullReferenceException because null cannot unbox to bool; the float and int
        /// getters behave the same.
        /// </summary>
        [XmlElement(ElementName = "BooleanValue")]
        public new bool Value {
            get {
                return (bool)base.Value;
            }
            set {
                base.Value = value;
            }
        }
    }

    public class UserDefinedFieldFloat : UserDefinedFieldBase {
        public float MinValue;
        public float MaxValue;
        public byte MaxLenght;

        public UserDefinedFieldFloat () { }

        public UserDefinedFieldFloat (int number, string label, float value) {
            this.Number = number;
            this.Label = label;
            this.Value = value;
        }

        [XmlElement(ElementName = "FloatValue")]
        public new float Value {
            get {
                return (float)base.Value;
            }
            set {
                base.Value = value;
            }
        }
    }

    public class UserDefinedFieldSelections : UserDefinedFieldBase {
        public List<string> Values;

        public UserDefinedFieldSelections () {
            this.Values = new List<string>();
        }

        /// <summary>
        /// The index argument is stored in Number like the other kinds; Values stays null with this
        /// constructor.
        /// </summary>
        public UserDefinedFieldSelections (int index, string label, int value) {
            this.Number = index;
            this.Label = label;
            this.Value = value;
        }

        [XmlElement(ElementName = "SelectionValue")]
        public new int Value {
            get {
                return (int)base.Value;
            }
            set {
                base.Value = value;
            }
        }
    }
}
