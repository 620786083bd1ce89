// Stand-in for the Deklarit runtime (written from RALBETO's callers): the row helpers the adapters
// use while saving a DataSet.
using System.Data;

namespace Deklarit.Utils
{
    public static class DataSetUtil
    {
        /// <summary>A new row of the same table holding the original values of a (deleted) row; it is not added to the table.</summary>
        public static DataRow CloneOriginalDataRow(DataRow row)
        {
            DataRow clone = row.Table.NewRow();
            foreach (DataColumn column in row.Table.Columns)
            {
                if (column.Expression.Length == 0)
                {
                    bool readOnly = column.ReadOnly;
                    column.ReadOnly = false;
                    clone[column] = row[column, DataRowVersion.Original];
                    column.ReadOnly = readOnly;
                }
            }
            return clone;
        }

        public static bool IsRowChanged(DataRow row)
        {
            return Deklarit.Data.Helpers.IsRowChanged(row);
        }
    }

    /// <summary>The statement a row's state asks for.</summary>
    public static class Mode
    {
        public static StatementType FromRowState(DataRowState state)
        {
            switch (state)
            {
                case DataRowState.Added: return StatementType.Insert;
                case DataRowState.Deleted: return StatementType.Delete;
                case DataRowState.Modified: return StatementType.Update;
                default: return StatementType.Select;
            }
        }
    }
}
