using System;
using System.Collections.Generic;
using System.Text;

namespace ValleRo.RenleRo
{
	/// <summary>
	/// A named set of filter criteria that the queries turn into SQL.
	/// </summary>
	[Serializable()]
	public class Filter : Base
	{
		private readonly FilterCriteriaCollection criterias;

		public Filter(string sText, FilterCriteria[] criterias)
			: base(sText)
		{
			this.criterias = criterias == null ? new FilterCriteriaCollection() : new FilterCriteriaCollection(criterias);
		}

		public Filter(string sText, FilterCriteriaCollection criterias)
			: base(sText)
		{
			this.criterias = criterias == null ? new FilterCriteriaCollection() : new FilterCriteriaCollection(criterias);
		}

		public FilterCriteriaCollection Criterias
		{
			get { return criterias; }
		}

		/// <summary>
		/// Builds "SELECT table.keyField FROM table WHERE ..." from the criteria given for the table,
		/// or returns null when the filter has none for it. The conditions are joined with AND; a
		/// criterion whose Condition is " OR " is joined with the one before it in parentheses.
		/// </summary>
		public string BuildSQL(string table, string keyField)
		{
			List<string> terms = new List<string>();
			foreach (FilterCriteria criteria in criterias)
			{
				if (criteria == null || !string.Equals(criteria.Table, table, StringComparison.OrdinalIgnoreCase))
					continue;
				string condition = criteria.ToSQL();
				if (terms.Count > 0 && criteria.Condition != null && criteria.Condition.Trim().ToUpperInvariant() == "OR")
					terms[terms.Count - 1] = "(" + terms[terms.Count - 1] + " OR " + condition + ")";
				else
					terms.Add(condition);
			}
			if (terms.Count == 0)
				return null;

			StringBuilder sql = new StringBuilder();
			sql.Append("SELECT ").Append(table).Append('.').Append(keyField);
			sql.Append(" FROM ").Append(table);
			sql.Append(" WHERE ").Append(string.Join(" AND ", terms.ToArray()));
			return sql.ToString();
		}
	}
}
