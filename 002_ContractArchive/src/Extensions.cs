using System;
using System.Collections.Generic;
using System.Data;

namespace ContractArchive
{
	internal static class Extensions {
        /// <summary>
        /// Converts a value to boolean
        /// </summary>
        public static bool AsBoolean(this object Value)
        {
            // Null and DBNull read as false; strings must parse as "True" or "False", otherwise
            // bool.Parse throws.
            if (Value == null || Value is DBNull) return false;
            if (Value is bool) return (bool)Value;
            if (Value is int) return (int)Value != 0;
            return bool.Parse(Value.ToString());
        }

        /// <summary>
        /// Converts a value to date, empty values give the current time
        /// </summary>
        public static DateTime AsDate(this object Value)
        {
            // Empty values give DateTime.Now rather than DateTime.MinValue.
            if (Value == null || Value is DBNull) return DateTime.Now;
            if (Value is DateTime) return (DateTime)Value;
            return DateTime.Parse(Value.ToString());
        }

        /// <summary>
        /// Converts a value to decimal
        /// </summary>
        public static decimal AsDecimal(this object Value)
        {
            // Empty values give zero; text is parsed with the current culture.
            if (Value == null || Value is DBNull) return decimal.Zero;
            if (Value is decimal) return (decimal)Value;
            return decimal.Parse(Value.ToString());
        }

        /// <summary>
        /// Converts a value to the specified enumeration
        /// </summary>
        public static T AsEnumeration<T>(this object Value)
        {
            // Empty values give the default of T, i.e. the enum member with value 0.
            if (Value == null || Value is DBNull) return default(T);
            if (Value is T) return (T)Value;
            // Accepts a member name or its numeric text; throws if T is not an enum or the text
            // doesn't match.
            return (T)Enum.Parse(typeof(T), Value.ToString());
        }

        /// <summary>
        /// Converts a value to guid
        /// </summary>
        public static Guid AsGuid(this object Value)
        {
            // Empty values give Guid.Empty; text that is not a GUID throws.
            if (Value == null || Value is DBNull) return Guid.Empty;
            if (Value is Guid) return (Guid)Value;
            return new Guid(Value.ToString());
        }

        /// <summary>
        /// Converts a value to integer
        /// </summary>
        public static int AsInteger(this object Value)
        {
            // Only a boxed int is cast directly; other numeric types go through int.Parse and
            // throw if out of range.
            if (Value == null || Value is DBNull) return 0;
            if (Value is int) return (int)Value;
            return int.Parse(Value.ToString());
        }

        /// <summary>
        /// Converts a value to string
        /// </summary>
        public static string AsString(this object Value)
        {
            if (Value == null || Value is DBNull) return "";
            if (Value is string) return (string)Value;
            return Value.ToString();
        }

        /// <summary>
        /// Enumerates rows in the specified dataset
        /// </summary>
        public static IEnumerable<DataRow> EnumerateRows(this DataSet Set)
        {
            // Yields rows of every table in order; a null set yields nothing.
            if (Set != null)
                foreach (DataTable Table in Set.Tables)
                {
                    if (Table != null)
                        foreach (DataRow Row in Table.Rows)
                            if (Row != null) yield return Row;
                }
        }

        /// <summary>
        /// Enumerates first column values in the specified dataset
        /// </summary>
        public static IEnumerable<object> EnumerateValues(this DataSet Set)
        {
            if (Set != null)
                foreach (DataTable Table in Set.Tables)
                {
                    // Tables without columns are skipped so Row[0] cannot fail.
                    if (Table != null && Table.Columns.Count > 0)
                        foreach (DataRow Row in Table.Rows)
                            if (Row != null) yield return Row[0];
                }
        }

        /// <summary>
        /// Gets a first row in the first table in a dataset
        /// </summary>
        public static DataRow GetRow(this DataSet Set)
        {
            // Null instead of an exception when there is no table or no row.
            if (Set == null || Set.Tables.Count < 1) return null;

            DataTable Table = Set.Tables[0];
            if (Table == null || Table.Rows.Count < 1) return null;

            return Table.Rows[0];
        }
    }
}
