using System.Text;

namespace BxLibCS
{
    /// <summary>
    /// Collects an SQL statement piece by piece (GeneralListCalls adds the SELECT, WHERE and ORDER BY
    /// parts in turn and hands SQL to the command).
    /// </summary>
    public class SQLBuilder
    {
        private readonly StringBuilder _sql = new StringBuilder();

        public void Add(string text)
        {
            _sql.Append(text);
        }

        public string SQL
        {
            get { return _sql.ToString(); }
        }

        public override string ToString()
        {
            return SQL;
        }
    }
}
