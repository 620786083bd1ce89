// Stand-in for the Deklarit runtime (written from RALBETO's callers): the helpers the adapters use
// to pick the rows to save and to put a caller's filter into their SQL.
using System.Data;

namespace Deklarit.Data
{
    public static class Helpers
    {
        /// <summary>The row is to be inserted, updated or deleted, or one of its child rows through the
        /// data set's relations is to be inserted or updated: the adapters write lines only while they
        /// write the parent row (a deleted line already marks its parent modified).</summary>
        public static bool IsRowChanged(DataRow row)
        {
            if (row.RowState != DataRowState.Unchanged)
                return row.RowState == DataRowState.Added || row.RowState == DataRowState.Modified || row.RowState == DataRowState.Deleted;
            foreach (DataRelation relation in row.Table.ChildRelations)
                foreach (DataRow child in row.GetChildRows(relation))
                    if (IsRowChanged(child))
                        return true;
            return false;
        }
    }

    public static class QueryHelper
    {
        /// <summary>The filter as a condition put in front of a query's own ones: "(filter) AND ", or nothing.</summary>
        public static string AddFilterString(string filter)
        {
            return string.IsNullOrEmpty(filter) || filter.Trim().Length == 0 ? "" : "(" + filter + ") AND ";
        }

        /// <summary>The filter as a query's only condition: " WHERE (filter)", or nothing.</summary>
        public static string GetFilterString(string filter)
        {
            return string.IsNullOrEmpty(filter) || filter.Trim().Length == 0 ? "" : " WHERE (" + filter + ")";
        }
    }
}
