/*
 * An abstract module base keyed by a database code and optionally attached to a Calibrator, plus a
 * digital port subclass that adds communication parameters. Both produce fixed-width text rows
 * whose columns line up with the matching static ListHeader.
 */
using System;



namespace ValtaRa
{
    [Serializable]
    public abstract class DAModule : CalrIOModule
    {

        private int _dbCode = 0;
        private Calibrator _calr = null;

        public DAModule()
        {
        }

        public DAModule(int dbCode)
        {
            _dbCode = dbCode;
        }

        public int DbCode
        {
            get { return _dbCode; }
        }

        [CLSCompliant(false)]
        public uint Function
        {
            get { return 0; }
        }


        public Calibrator Calr
        {
            get { return _calr; }
            set { _calr = value; }
        }

        public bool Connected
        {
            // A module counts as connected as soon as a Calibrator is assigned, and setting Calr
            // to null disconnects it.
            get { return (_calr != null); }
        }


        /// <summary>
        /// Orders by db code ascending, for example 3 before 7. Any object that is not a DAModule
        /// compares as greater, so this module sorts before it.
        /// </summary>
        public override int CompareTo(object x)
        {
            if (x is DAModule)
            {
                DAModule m130 = (DAModule)x;
                if (_dbCode < m130._dbCode)
                    return -1;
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
                return -1;
        }



        /// <summary>
        /// The n argument is not used. The code is right-aligned in five characters, the same width
        /// ListHeader gives its Code column.
        /// </summary>
        public virtual string ToString(int n)
        {
            System.Text.StringBuilder sb = new System.Text.StringBuilder();

            sb.AppendFormat("{0, 5}", _dbCode);
            return sb.ToString();
        }

        public static string ListHeader()
        {
            System.Text.StringBuilder sb = new System.Text.StringBuilder();

            sb.AppendFormat("{0, 5}", "Code");

            return sb.ToString();
        }
    }


    [Serializable]
    public class DigitalPort : DAModule
    {

        private DevCom.ComParams _connection;

        public DigitalPort()
            : base()
        {
        }

        public DigitalPort(int dbCode)
            : base(dbCode)
        {
        }


        public DevCom.ComParams Connection
        {
            get { return _connection; }
            set { _connection = value; }
        }

        /// <summary>
        /// Replaces the db-code ordering: any two DigitalPorts compare equal, and a DigitalPort
        /// compares greater than any other object.
        /// </summary>
        public override int CompareTo(object x)
        {
            if (x is DigitalPort)
            {
                return 0;
            }
            else
            {
                return 1;
            }
        }


        public override string ToString(int n)
        {
            System.Text.StringBuilder sb = new System.Text.StringBuilder();

            sb.Append(base.ToString(n));
            // Connection must be set, because its ToString is called directly.
            sb.AppendFormat("  {0, -1}", _connection.ToString());
            return sb.ToString();
        }

        /// <summary>
        /// Declared new because static members cannot be overridden. It puts the base header first
        /// so the columns match ToString(int).
        /// </summary>
        public static new string ListHeader()
        {
            System.Text.StringBuilder sb = new System.Text.StringBuilder();

            sb.Append(DAModule.ListHeader());
            sb.AppendFormat("  {0, -1}", DevCom.ComParams.ListHeader());

            return sb.ToString();
        }
    }

}
