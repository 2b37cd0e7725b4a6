using System.Data.OleDb;

namespace SelsaRel
{
    internal class Make
    {         /// <summary>
              /// Make an <see cref="OleDbParameter"/> from the arguments.
              /// </summary>
              /// <param name="name">Name of the parameter and of the query source column.</param>
              /// <param name="type">Parameter type</param>
              /// <param name="len">Paramater length</param>
        public static OleDbParameter Param(string name, OleDbType type, int len)
        {
            OleDbParameter param = new OleDbParameter(name, type, len);

            // The parameter is bound to the query column of the same name, so a data adapter fills
            // it from that column.
            param.SourceColumn = param.ParameterName;

            return param;
        } /// <summary>
          /// Edit a command to filter a field by value.
          /// Returns a copy of the source command with an additional <c>WHERE (field = ?)</c> and a parameter of the same <i>field</i> name and type.
          /// <para>
          /// The parameter value must be defined before to execute the command.
          /// </para>
          /// </summary>
          /// <returns><see cref="OleDbCommand"/></returns>
        public static OleDbCommand CriterionEq(OleDbCommand srceQry, string field, OleDbType paramType)
        {
            // The copy gets only the text and one new parameter; the connection, transaction and
            // any parameters of the source command are not carried over. Appending WHERE assumes
            // the source text has none yet.
            return new OleDbCommand
            {
                CommandText = srceQry.CommandText + " WHERE (" + field + " = ?)",
                Parameters = { new OleDbParameter(field, paramType) }
            };
        }
    }
}
