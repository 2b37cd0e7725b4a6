/*
 * Describes a module model by database code, name, manufacturer and external flag; it sorts by
 * code and prints as one fixed-width row.
 */
using System;


namespace ValtaRa
{
    [Serializable]
    public class ModuleModel : CalrIOModule
    {
        private int _dbCode;
        private string _model;
        private string _manufacturer;
        private bool _external;

        public ModuleModel()
        {
        }

        public ModuleModel(int dbCode)
        {
            _dbCode = dbCode;
        }

        public int DbCode
        {
            get { return _dbCode; }
        }

        public string Model
        {
            get { return _model; }
            set { _model = value; }
        }

        public string Manufacturer
        {
            get { return _manufacturer; }
            set { _manufacturer = value; }
        }

        public bool External
        {
            get { return _external; }
            set { _external = value; }
        }

        public bool ExcludeUncertainty { get; set; }

        /// <summary>
        /// Orders by db code ascending, for example 2 before 5. Any object that is not a
        /// ModuleModel compares as greater, so this model sorts first.
        /// </summary>
        public override int CompareTo(object x)
        {
            if (x is ModuleModel)
            {
                ModuleModel m130 = (ModuleModel)x;
                if (_dbCode < m130._dbCode)
                {
                    return -1;
                }
                else if (_dbCode > m130._dbCode)
                {
                    return 1;
                }
                else
                {
                    return 0;
                }
            }
            else
            {
                return -1;
            }
        }

        public override string ToString()
        {
            // Returns only the model name, which stays null until Model is set.
            return _model;
        }

        /// <summary>
        /// The n argument is not used. The widths here must stay equal to ListHeader's so the
        /// columns line up: code right-aligned in 5 plus two spaces, then model 20, manufacturer 25
        /// and external 8, all left-aligned.
        /// </summary>
        public string ToString(int n)
        {
            System.Text.StringBuilder sb = new System.Text.StringBuilder();

            sb.AppendFormat("{0, 5}  ", _dbCode);
            sb.AppendFormat("{0, -20}", _model);
            sb.AppendFormat("{0, -25}", _manufacturer);
            sb.AppendFormat("{0,  -8}", _external.ToString());
            return sb.ToString();
        }

        public static string ListHeader()
        {
            System.Text.StringBuilder sb = new System.Text.StringBuilder();

            sb.AppendFormat("{0, 5}  ", "Code");
            sb.AppendFormat("{0, -20}", "Model");
            sb.AppendFormat("{0, -25}", "Manufacturer");
            sb.AppendFormat("{0,  -8}", "External");

            return sb.ToString();
        }

    }
}
