/*
 * Caches whole DataSets filled by an OleDb data adapter, keyed by the select command's text and
 * its parameter names and values. On a hit the target is cleared and the stored copy is merged
 * into it. On a miss the adapter fills the target and a copy is stored, so later edits to the
 * caller's DataSet leave the cache unchanged.
 */
using System;
using System.Collections.Generic;

using System.Data;
using System.Data.OleDb;

namespace CytaTor
{
public class TalbedexDataAdapterCache
{
    static Dictionary<TalbedexSqlWithParameters, DataSet> cachedDataSets = new Dictionary<TalbedexSqlWithParameters, DataSet>();

    public static void FillDataSetFromDataAdapter(
        System.Data.DataSet targetDataSet,
        System.Data.OleDb.OleDbDataAdapter dataAdapter
    ) {
        String sqlCommand = dataAdapter.SelectCommand.CommandText;

        TalbedexParameterCollection paramCollection = new TalbedexParameterCollection(dataAdapter.SelectCommand.Parameters);
        TalbedexSqlWithParameters keyForCache = new TalbedexSqlWithParameters(sqlCommand, paramCollection);

        if (cachedDataSets.ContainsKey(keyForCache)) {
            targetDataSet.Clear();
            targetDataSet.Merge(cachedDataSets[keyForCache]);
        }
        else {
            dataAdapter.Fill(targetDataSet);
            cachedDataSets[keyForCache] = targetDataSet.Copy();
        }
    }
}

}
