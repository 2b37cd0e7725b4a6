/*
 * Checks the SQL a Filter builds for one table and key column. Only that table's criteria enter
 * the WHERE clause, joined with AND unless a criterion sets an OR condition.
 */
using ValleRo.RenleRo;
using Xunit;

namespace ValleRo.Tests
{
	public class FilterTests
	{
		[Fact]
		public void BuildSQL_TwoCriteriaOfTable_JoinsThemWithAnd()
		{
			Filter filter = new Filter("", new FilterCriteria[] {
				new FilterCriteria("DEVICE", "DEVID", "PT*"),
				new FilterCriteria("DEVICE", "SERNO", "O'12"),
				new FilterCriteria("POSITION", "POSID", "X")
			});

			// The asterisk turns the comparison into LIKE with %, and the quote inside the value
			// is doubled.
			Assert.Equal("SELECT DEVICE.DEVCODE FROM DEVICE WHERE DEVICE.DEVID LIKE 'PT%' AND DEVICE.SERNO = 'O''12'",
				filter.BuildSQL("DEVICE", "DEVCODE"));
			// No criterion names this table, so no statement is built.
			Assert.Null(filter.BuildSQL("FUNC", "FUNCCODE"));
		}

		[Fact]
		public void BuildSQL_OrCondition_GroupsWithCriterionBefore()
		{
			// The result filter matches a person in either made-by field, next to other conditions.
			FilterCriteria madeBy2 = new FilterCriteria("CALREPEATHISTORY", "MADEBY2", "Smith");
			// An OR criterion is bracketed with the criterion before it; the number stays
			// unquoted, and IsNullValue gives IS NULL.
			madeBy2.Condition = " OR ";
			FilterCriteria repeatNo = new FilterCriteria("CALREPEATHISTORY", "REPEATNO", 2);
			repeatNo.Comparison = " >=";
			Filter filter = new Filter("", new FilterCriteria[] {
				repeatNo,
				new FilterCriteria("CALREPEATHISTORY", "MADEBY", "Smith"),
				madeBy2,
				new FilterCriteria("CALREPEATHISTORY", "NOTE", FilterCriteria.IsNullValue)
			});

			Assert.Equal("SELECT CALREPEATHISTORY.CODE FROM CALREPEATHISTORY WHERE CALREPEATHISTORY.REPEATNO >= 2"
				+ " AND (CALREPEATHISTORY.MADEBY = 'Smith' OR CALREPEATHISTORY.MADEBY2 = 'Smith')"
				+ " AND CALREPEATHISTORY.NOTE IS NULL",
				filter.BuildSQL("CALREPEATHISTORY", "CODE"));
		}
	}
}
