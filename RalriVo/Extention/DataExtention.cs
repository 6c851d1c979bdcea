/*
 * Reads typed values out of DataRow and IDataReader columns and turns missing columns, DBNull,
 * null and failed conversions into the type's default instead of errors. Both GetValue overloads
 * go through ChangeType, which also backs ObjectExtention.Convert, so its null and Nullable rules
 * apply wherever these helpers are used.
 */
using System;
using System.Data;
using System.ComponentModel;

namespace RalriVo.Extention
{
    internal static class DataExtention
    {
        /// <summary>
        /// DataRow gelmemiş veya belirtilen Tipte değilse Type.Default Nesne döndürücektir
        /// </summary>
        /// <typeparam name="T">Dönüşüm yapılacak Nesne</typeparam>
        /// <param name="row">DataRow</param>
        /// <param name="columnname">Field Adı</param>       
        /// <returns>T,Null</returns>
        public static T GetValue<T>(this DataRow row, string columnname)
        {
            // Any exception, including a failed conversion such as "abc" to int, is swallowed
            // here, so callers cannot tell a bad value from a missing column.
            try
            {
                if (row.Table.Columns.Contains(columnname))
                    return ChangeType<T>(row[columnname]);
            }
            catch { }

            return GetDefault<T>();
        }

        /// <summary>
        /// DataRow gelmemiş veya belirtilen Tipte değilse Type.Default Nesne döndürücektir
        /// </summary>
        /// <typeparam name="T">Dönüşüm yapılacak Nesne</typeparam>
        /// <param name="reader">IDataReader</param>
        /// <param name="columnname">Field Adı</param>       
        /// <returns>T,Null</returns>
        public static T GetValue<T>(this IDataReader reader, string columnname)
        {
            try
            {
                // IDataReader.GetOrdinal throws for an unknown column rather than returning -1, so
                // a missing column reaches the catch and yields the default.
                if (reader.GetOrdinal(columnname) > -1)
                    return ChangeType<T>(reader[columnname]);
            }
            catch { }

            return GetDefault<T>();
        }

        internal static T ChangeType<T>(object value)
        {

            Type type = typeof(T);

            if (type == null)
            {
                throw new ArgumentNullException("conversionType");
            }


            // For Nullable targets, null or DBNull give null, and anything else is converted to
            // the underlying type and unboxed into T, so "42" becomes an int? of 42. The
            // empty-string shortcut below applies only to non-nullable targets.
            if (type.IsGenericType && type.GetGenericTypeDefinition().Equals(typeof(Nullable<>)))
            {
                if (value == null)
                {
                    return (T)value;
                }

                if (value == DBNull.Value)
                {
                    return default(T);
                }

                NullableConverter nullableConverter = new NullableConverter(type);
                type = nullableConverter.UnderlyingType;
            }
            else if (value == DBNull.Value || value == null || (value is string && string.IsNullOrEmpty(value + "")))
            {
                return default(T);
            }

            return (T)Convert.ChangeType(value, type);
        }

        public static T GetDefault<T>()
        {
            return default(T);
        }

        public static string ToTrString(this Boolean value)
        {
            if (value)
                return "Evet";

            return "Hayır";

        }
     
    }
}
