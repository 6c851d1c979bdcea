/*
 * Extension wrappers: Convert applies ChangeType's DBNull, null and Nullable rules to any object,
 * and IsTrue treats null as false.
 */
using System;


namespace RalriVo.Extention
{
    public static class ObjectExtention
    {      
        public static T Convert<T>(this object value)
        {
            return DataExtention.ChangeType<T>(value);
        }

        public static bool IsTrue(this bool? value)
        {
            return value.HasValue && value.Value == true;
        }
       
    }
}
