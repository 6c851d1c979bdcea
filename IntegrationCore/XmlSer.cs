/*
 * Saves and loads an object as XML with XmlSerializer for a type given at run time, closing the
 * file in every case. Every exception is swallowed: saving reports it as -1, and loading as a null
 * result that callers must check before use.
 */
using System;
using System.IO;
using System.Xml.Serialization;

namespace IntegrationCore
{
    class XmlSer
    {
        /// <returns>0 -ok, -1 failed </returns>
        internal static int SerializeToXml(string path, Type loadType, Object item)
        {
            StreamWriter writer = null;
            int ret = -1;
            try
            {
                XmlSerializer ser = new XmlSerializer(loadType);
                writer = new StreamWriter(path);
                ser.Serialize(writer, item);
                ret = 0;
            }
            catch { }
            finally { if (writer != null) { writer.Close(); } }
            return ret;
        }
        /// <summary>
        /// Returns the deserialized object, or null if the file is missing, unreadable or not valid
        /// XML for loadType.
        /// </summary>
        internal static Object LoadFromXml(string path, Type loadType)
        {
            StreamReader reader = null;
            object loadedObj = null;
            try
            {
                XmlSerializer ser = new XmlSerializer(loadType);
                reader = new StreamReader(path);
                loadedObj = ser.Deserialize(reader);
            }
            catch { }
            finally { if (reader != null) { reader.Close(); } }
            return loadedObj;
        }
    }
}
