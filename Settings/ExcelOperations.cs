/*
 * Reads products from, and writes products to, the first sheet of an Excel workbook through OLE
 * DB. The sheet is treated as a table whose header row names columns such as No, KisimNo, Barkod,
 * Adi, Stok and Fiyat. Both public methods open a connection with GetConnection, take the first
 * table from the schema, and then move row by row between sheet rows and Product objects. An
 * XlsDbError records how far each run got: it is set to a step's error before that step runs, so
 * an exception leaves the code of the step that failed. Failures on single rows are skipped and
 * reported as a partial-result code instead of stopping the run.
 */
using System;
using System.Collections.Generic;
using System.Data.OleDb;
using System.Data;
using System.Globalization;
using System.IO;

namespace Settings
{
    public class ExcelOperations
    {
        /// <summary>
        /// Excel 2007 and above connection string
        /// </summary>
        private static string connStrFormatXlsx = "Provider=Microsoft.ACE.OLEDB.12.0;" +
                  "Data Source={0}; " +
                  "Extended Properties=\"Excel 12.0 Xml;HDR=YES\"";

        /// <summary>
        /// Excel 97 - 2003 connection string
        /// </summary>
        private static string connStrFormatXls = "Provider=Microsoft.Jet.OLEDB.4.0;" +
                  "Data Source={0}; " +
                  "Extended Properties=\"Excel 8.0\"";

        /// <summary>
        /// Chooses the provider by an exact, case-sensitive extension match: only ".xlsx" gets the
        /// ACE string, so ".XLSX" or ".xlsm" fall to the Jet string. The connection is returned
        /// open and the caller must close it; a failure to open throws to the caller.
        /// </summary>
        private static OleDbConnection GetConnection(string path)
        {
            string connStr = "";

            if (Path.GetExtension(path) == ".xlsx")
                connStr = string.Format(connStrFormatXlsx, path);
            else
                connStr = string.Format(connStrFormatXls, path);

            OleDbConnection conn = new OleDbConnection(connStr);
            conn.Open();
            return conn;
        }

        /// <summary>
        /// Returns the products read, possibly an empty list, and reports the outcome through
        /// errorCode, because open, query and row failures are caught. XLS_ERR_NONE means every row
        /// converted. COULD_NOT_LOAD_TABLE with a non-empty list means some rows were skipped.
        /// NO_ITEM_FOUND means no row gave a product.
        /// </summary>
        public static List<Product> LoadProducts(string path, out XlsDbError errorCode)
        {
            errorCode = XlsDbError.XLS_ERR_NONE;
            OleDbConnection connection = null;
            List<Product> products = new List<Product>();
            DataTable data = new DataTable();

            if (errorCode == XlsDbError.XLS_ERR_NONE)
            {
                try
                {
                    connection = GetConnection(path);
                }
                catch
                {
                    errorCode = XlsDbError.XLS_ERR_COULD_NOT_OPEN_DB;
                }
            }
            
            if (errorCode == XlsDbError.XLS_ERR_NONE)
            {
                try
                {
                    DataSet dataSet = new DataSet();
                    errorCode = XlsDbError.XLS_ERR_COULD_NOT_FIND_TABLE;
                    // Filtering the schema on type TABLE lists the sheets, and the first row is
                    // taken, so a workbook with several sheets is read from whichever sheet the
                    // provider lists first. An empty schema throws at Rows[0] and leaves
                    // COULD_NOT_FIND_TABLE.
                    DataTable schema = connection.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, new object[] { null, null, null, "TABLE" });
                    DataRow firstRow = schema.Rows[0];
                    string firstTableName = firstRow["TABLE_NAME"].ToString();
                    errorCode = XlsDbError.XLS_ERR_COULD_NOT_EXECUTE_QUERY;
                    // Brackets keep a sheet name containing spaces or a trailing '$' as one
                    // identifier.
                    string selectCommand = string.Format("SELECT * FROM [{0}]", firstTableName);
                    OleDbCommand command = new OleDbCommand(selectCommand, connection);
                    OleDbDataAdapter adapter = new OleDbDataAdapter(command);
                    errorCode = XlsDbError.XLS_ERR_COULD_NOT_LOAD_TABLE;
                    adapter.Fill(dataSet);

                    if (dataSet.Tables.Count > 0)
                    {
                        connection.Close();
                        data = dataSet.Tables[0];
                        errorCode = XlsDbError.XLS_ERR_NONE;
                    }
                }
                catch
                {
                    connection.Close();
                }   
            }

            if (errorCode == XlsDbError.XLS_ERR_NONE)
            {
                for (int i = 0; i < data.Rows.Count; i++)
                {
                    // A row with a missing column or an unconvertible value is skipped, and the
                    // error code then reports COULD_NOT_LOAD_TABLE with the rows that did load.
                    try
                    {
                        DataRow row = data.Rows[i];
                        Product prd = new Product();
                        prd.PluNo = Convert.ToInt32(row["No"]);
                        prd.Name = Convert.ToString(row["Adi"]);
                        // Every loaded product is marked weighable, whatever the sheet holds.
                        prd.IsWeighable = true;
                        prd.SectionId = Convert.ToInt32(row["KisimNo"]);
                        prd.Barcode = Convert.ToString(row["Barkod"]);
                        prd.Stock = Convert.ToDecimal(row["Stok"]);
                        prd.Price = Convert.ToDecimal(row["Fiyat"]);
                        products.Add(prd);
                    }
                    catch
                    {
                        errorCode = XlsDbError.XLS_ERR_COULD_NOT_LOAD_TABLE;
                    }
                }

                // An empty result overrides any partial code, so a sheet whose rows all failed
                // also reports NO_ITEM_FOUND.
                if (products.Count == 0)
                {
                    errorCode = XlsDbError.XLS_ERR_NO_ITEM_FOUND;
                }
            }

            return products;
        }

        /// <summary>
        /// Creates the sheet with eight columns, in the order the positional INSERT in SaveProducts
        /// depends on. It returns false instead of throwing on any failure.
        /// </summary>
        private static bool CreateTable(OleDbConnection conn, string sheetName)
        {
            bool result = false;

            try
            {
                string createCommand = string.Format("CREATE TABLE [{0}] (", sheetName);
                createCommand += "[No] NUMBER, ";
                createCommand += "[AltUrunGrubu] NUMBER, ";
                createCommand += "[KisimNo] NUMBER, ";
                createCommand += "[Barkod] NUMBER,  ";
                createCommand += "[Adi] TEXT,  ";
                createCommand += "[StokKontrol] TEXT,  ";
                createCommand += "[Stok] NUMBER,  ";
                createCommand += "[Fiyat] NUMBER)";
                OleDbCommand command = new OleDbCommand(createCommand, conn);
                command.ExecuteNonQuery();
                result = true;
            }
            catch
            {
            }

            return result;
        }

        /// <summary>
        /// Writes each product to the first sheet, updating the row whose No equals its PluNo or
        /// inserting a new row. The result is XLS_ERR_NONE only when every product changed a row.
        /// It is ANY_ITEM_INSERTED when none did, an empty list included, and
        /// SOME_ITEMS_NOT_INSERTED otherwise. The open or table errors are returned when setup
        /// fails.
        /// </summary>
        public static XlsDbError SaveProducts(string path, List<Product> products)
        {
            OleDbConnection connection = null;
            XlsDbError errorCode = XlsDbError.XLS_ERR_NONE;
            string sheetName = "";

            if (errorCode == XlsDbError.XLS_ERR_NONE)
            {
                try
                {
                    connection = GetConnection(path);
                }
                catch
                {
                    errorCode = XlsDbError.XLS_ERR_COULD_NOT_OPEN_DB;
                }
            }

            if (errorCode == XlsDbError.XLS_ERR_NONE)
            {
                try
                {
                    errorCode = XlsDbError.XLS_ERR_COULD_NOT_FIND_TABLE;
                    DataTable schema = connection.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, new object[] { null, null, null, "TABLE" });
                    DataRow firstRow = schema.Rows[0];
                    sheetName = firstRow["TABLE_NAME"].ToString();
                    bool result = true;

                    try
                    {
                        DataSet dataSet = new DataSet();
                        // This probe query only tests whether the sheet accepts a query on a No
                        // column; the rows it finds don't matter, only whether it throws.
                        string selectCommand = string.Format("SELECT * FROM [{0}] WHERE [No] = {1}", sheetName, 1);
                        OleDbDataAdapter adapter = new OleDbDataAdapter(selectCommand, connection);
                        adapter.Fill(dataSet);
                    }
                    catch
                    {
                        result = false;
                    }

                    if(!result)
                    {
                        errorCode = XlsDbError.XLS_ERR_COULD_NOT_CREATE_TABLE;

                        // If creation also fails, the throw is caught below, which closes the
                        // connection and leaves COULD_NOT_CREATE_TABLE as the result.
                        if (!CreateTable(connection, sheetName))
                        {
                            throw new Exception(errorCode.ToString());
                        }
                    }

                    errorCode = XlsDbError.XLS_ERR_NONE;
                }
                catch
                {
                    connection.Close();
                }
            }

            if (errorCode == XlsDbError.XLS_ERR_NONE)
            {
                int numberOfInserted = 0;

                // Each product is handled on its own: any exception, such as a Barkod that is not
                // a number, skips that product and it is not counted.
                for (int k = 0; k < products.Count; k++)
                {
                    try
                    {
                        int affectedRow = 0;

                        Product product = products[k];

                        DataSet dataSet = new DataSet();
                        string selectCommand = string.Format("SELECT * FROM [{0}] WHERE [No] = {1}", sheetName, product.PluNo);
                        OleDbDataAdapter adapter = new OleDbDataAdapter(selectCommand, connection);
                        adapter.Fill(dataSet);

                        // A match on No selects UPDATE, so a PluNo already in the sheet is
                        // overwritten rather than added twice.
                        if (dataSet.Tables.Count > 0 && dataSet.Tables[0].Rows.Count > 0)
                        {
                            string updateCommand = string.Format("UPDATE [{0}] SET ", sheetName);
                            updateCommand += string.Format("[AltUrunGrubu] = {0:D},", 0);
                            updateCommand += string.Format("[KisimNo] = {0:D},", product.SectionId);
                            // Barkod and Adi use '?' placeholders, which OLE DB binds by position,
                            // so the two AddWithValue calls must stay in this order.
                            updateCommand += "[Barkod] = ?,";
                            updateCommand += "[Adi] = ?,";
                            updateCommand += string.Format("[StokKontrol] = '{0}',", "True");
                            // Stok and Fiyat are written as quoted text with three and two
                            // decimals; for example, Stock 1.5 gives '1.500' and Price 12.3 gives
                            // '12.30'.
                            updateCommand += string.Format("[Stok] = '{0:0.000}',", product.Stock);
                            updateCommand += string.Format("[Fiyat] = '{0:0.00}'", product.Price);
                            updateCommand += string.Format("WHERE [No] = {0:D}", product.PluNo);
                            OleDbCommand command = new OleDbCommand(updateCommand, connection);
                            // The barcode is parsed as an invariant-culture floating number, so
                            // "123" binds as 123.0; an empty or non-numeric barcode throws and the
                            // product is skipped.
                            command.Parameters.AddWithValue("@Barkod", double.Parse(product.Barcode, NumberStyles.Float, CultureInfo.InvariantCulture));
                            command.Parameters.AddWithValue("@Adi", product.Name ?? "");
                            affectedRow = command.ExecuteNonQuery();
                        }
                        else
                        {
                            // VALUES names no columns, so the value order must match the sheet:
                            // No, AltUrunGrubu, KisimNo, Barkod, Adi, StokKontrol, Stok, Fiyat, as
                            // CreateTable builds it.
                            string insertCommand = string.Format("INSERT INTO [{0}] VALUES(", sheetName);
                            insertCommand += string.Format("{0:D},", product.PluNo);
                            insertCommand += string.Format("{0:D},", 0);
                            insertCommand += string.Format("{0:D},", product.SectionId);
                            insertCommand += "?,";
                            insertCommand += "?,";
                            insertCommand += string.Format("'{0}',", "True");
                            insertCommand += string.Format("'{0:0.000}',", product.Stock);
                            insertCommand += string.Format("'{0:0.00}'", product.Price);
                            insertCommand += ")";
                            OleDbCommand command = new OleDbCommand(insertCommand, connection);
                            command.Parameters.AddWithValue("@Barkod", double.Parse(product.Barcode, NumberStyles.Float, CultureInfo.InvariantCulture));
                            command.Parameters.AddWithValue("@Adi", product.Name ?? "");
                            affectedRow = command.ExecuteNonQuery();
                        }

                        // Only a positive affected-row count marks the product as written.
                        if (affectedRow > 0)
                            numberOfInserted++;
                    }
                    catch
                    {
                    }
                }

                connection.Close();

                if (numberOfInserted == 0)
                {
                    errorCode = XlsDbError.XLS_ERR_ANY_ITEM_INSERTED;
                }
                else if (products.Count != numberOfInserted)
                {
                    errorCode = XlsDbError.XLS_ERR_SOME_ITEMS_NOT_INSERTED;
                }
            }

            return errorCode;
        }

    }
}
