/*
 * Reads and writes the per-type tag numbering row of the OBJECTTAG table, keyed by the integer
 * value of an ObjectTag.Types. Get reads the row through the caller's connection and transaction,
 * or supplies starting values when none exists. Save updates the row and inserts it only when the
 * update touched nothing. The Mk methods build a fresh command on each call, and their positional
 * ? parameters must be filled in the order the SQL text lists them.
 */
using System;
using System.Text;

using System.Data;
using System.Data.OleDb;

using ValleRo;
using ValleRo.RenleRo;

namespace SelsaRel
{
	public class ObjectTagDta : MarshalByRefObject
	{
		private static OleDbCommand MkAddObjTag()
		{
			return new OleDbCommand
			{
				CommandText
					= "INSERT INTO OBJECTTAG (CODE, PREFIX, RUNNUMBER, SUFFIX) "
					+ "VALUES (?, ?, ?, ?)",
				Parameters =
				{
					new OleDbParameter("CODE", OleDbType.Integer),
					new OleDbParameter("PREFIX", OleDbType.VarWChar),
					new OleDbParameter("RUNNUMBER", OleDbType.Integer),
					new OleDbParameter("SUFFIX", OleDbType.VarWChar)
				}
			};
		}

		private static OleDbCommand MkGetObjTag()
		{
			return new OleDbCommand
			{
				CommandText = "SELECT * FROM OBJECTTAG WHERE (CODE = ?)",
				Parameters = { new OleDbParameter("CODE", OleDbType.Integer) }
			};
		}

		/// <summary>
		/// CODE is the last parameter here because OLE DB binds ? markers by position, and the
		/// WHERE clause comes after the SET list.
		/// </summary>
		private static OleDbCommand MkUpdObjTag()
		{
			return new OleDbCommand
			{
				CommandText =
					  "UPDATE OBJECTTAG "
					+ "SET PREFIX = ?, RUNNUMBER = ?, SUFFIX = ? "
					+ "WHERE (CODE = ?)",
				Parameters =
				{
					new OleDbParameter("PREFIX", OleDbType.VarWChar),
					new OleDbParameter("RUNNUMBER", OleDbType.Integer),
					new OleDbParameter("SUFFIX", OleDbType.VarWChar),
					new OleDbParameter("CODE", OleDbType.Integer)
				}
			};
		}

		/////////////////////////////////////////////////////////////////


		public static ObjectTag Get(ObjectTag.Types objTagType, IDataConnection session)
		{
			ObjectTag objTag = new ObjectTag(objTagType);

			// Each call builds its own command and binds it to the caller's connection and
			// transaction, so concurrent callers do not overwrite each other's settings.
			OleDbCommand qryGetObjTag = MkGetObjTag();
			qryGetObjTag.Connection = session.DbConnection;
			qryGetObjTag.Transaction = session.DbTransaction;

			// The enum is stored in an Integer parameter, so the row is matched on the enum's
			// numeric value.
			qryGetObjTag.Parameters[0].Value = objTagType;
			OleDbDataReader readr = qryGetObjTag.ExecuteReader();

			if (readr.Read())
			{
				objTag.Prefix = ReadDb.GetString(readr, "PREFIX");
				objTag.Number = ReadDb.GetInt32(readr, "RUNNUMBER");
				objTag.Suffix = ReadDb.GetString(readr, "SUFFIX");
			}
			else
			{
				// No row is stored for this type, so numbering starts at 1 with prefix QCAL/ and a
				// suffix made of a slash and the current four-digit year.
				objTag.Prefix = "QCAL/";
				objTag.Number = 1;
				objTag.Suffix = String.Format("/{0:yyyy}", DateTime.Now);
			}

			readr.Close();

			return objTag;
		}



		public static void Save(ObjectTag objTag, IDataConnection session)
		{
			OleDbCommand qryUpdObjTag = MkUpdObjTag();
			OleDbCommand qryAddObjTag = MkAddObjTag();
			qryUpdObjTag.Connection = session.DbConnection;
			qryUpdObjTag.Transaction = session.DbTransaction;

			qryUpdObjTag.Parameters[0].Value = objTag.Prefix;
			qryUpdObjTag.Parameters[1].Value = objTag.Number;
			qryUpdObjTag.Parameters[2].Value = objTag.Suffix;
			qryUpdObjTag.Parameters[3].Value = objTag.Type;

			// ExecuteNonQuery returns the affected row count. Zero means no row exists for this
			// type, so the row is inserted instead, with CODE first as the INSERT lists it.
			if (qryUpdObjTag.ExecuteNonQuery() == 0)
			{
				qryAddObjTag.Connection = session.DbConnection;
				qryAddObjTag.Transaction = session.DbTransaction;

				qryAddObjTag.Parameters[0].Value = objTag.Type;
				qryAddObjTag.Parameters[1].Value = objTag.Prefix;
				qryAddObjTag.Parameters[2].Value = objTag.Number;
				qryAddObjTag.Parameters[3].Value = objTag.Suffix;

				qryAddObjTag.ExecuteNonQuery();
			}
		}

		/////////////////////////////////////////////////////////////////

		private static readonly OleDbCommand qryAddObjTag = MkAddObjTag();

		private static readonly OleDbCommand qryGetObjTag = MkGetObjTag();

		private static readonly OleDbCommand qryUpdObjTag = MkUpdObjTag();

	}
}
