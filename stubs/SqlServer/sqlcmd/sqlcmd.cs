// Stands in for the sqlcmd tool of SQL Server: runs T-SQL through System.Data.SqlClient, batch by batch.
// mono sqlcmd.exe -S host\INSTANCE -U user -P password [-d database] (-i file.sql | -Q "sql")
// Batches are split at lines holding only GO; rows of result sets are printed tab-separated;
// the first error is printed and ends the run with exit code 1.
using System;
using System.Data.SqlClient;
using System.IO;
using System.Text.RegularExpressions;

static class SqlCmd
{
    static int Main(string[] args)
    {
        var cs = new SqlConnectionStringBuilder { InitialCatalog = "master", Pooling = false };
        string text = null;
        for (int i = 0; i + 1 < args.Length; i += 2)
        {
            string v = args[i + 1];
            switch (args[i])
            {
                case "-S": cs.DataSource = v; break;
                case "-U": cs.UserID = v; break;
                case "-P": cs.Password = v; break;
                case "-d": cs.InitialCatalog = v; break;
                case "-i": text = File.ReadAllText(v); break;
                case "-Q": text = v; break;
                default: Console.Error.WriteLine("unknown option " + args[i]); return 1;
            }
        }
        if (text == null)
        {
            Console.Error.WriteLine("usage: sqlcmd -S server -U user -P password [-d database] (-i file | -Q sql)");
            return 1;
        }
        try
        {
            using (var conn = new SqlConnection(cs.ConnectionString))
            {
                conn.Open();
                foreach (var batch in Regex.Split(text, @"^[ \t]*GO[ \t]*\r?$", RegexOptions.Multiline | RegexOptions.IgnoreCase))
                {
                    if (batch.Trim() == "") continue;
                    using (var cmd = new SqlCommand(batch, conn) { CommandTimeout = 0 })
                    using (var r = cmd.ExecuteReader())
                        do
                        {
                            var row = new object[r.FieldCount];
                            while (r.Read())
                            {
                                r.GetValues(row);
                                Console.WriteLine(string.Join("\t", row));
                            }
                        } while (r.NextResult());
                }
            }
            return 0;
        }
        catch (SqlException e)
        {
            Console.Error.WriteLine(e.Message);
            return 1;
        }
    }
}
