using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using WelmeTixInterfaces;
using WelmeTixInterfaces.Forms2025; 

namespace RalriTo.Forms2025 { 
    [FormType("1095-B")]
    [FormYear(2025)]
    [DataOperations]    
    public partial class _1095_B_DatabaseOperations : IDatabaseOperations {        
        ///<Summary>Run the stored procedure sql with each I_1095_B in dataItems passed as a table-valued parameter</Summary>
        ///<param name="dataItems">A List of items of a type assignable to I_1095_B</param>
        ///<param name="sql">The name of the stored procedure to run</param>
        ///<param name="connection"> A connection like the ones used by ADO.NET</param>
        ///<param name="transaction"> A transaction like the ones used by ADO.NET. If null, no transaction is used</param>
        ///<returns>DatabaseOperationResult with the results of the database Action</returns>
        private DatabaseOperationResult ExecuteSql(List<I_1095_B> dataItems, string sql, SqlConnection connection, SqlTransaction? transaction) {
            if (connection.State == System.Data.ConnectionState.Closed) connection.Open();
            using (var command = new SqlCommand()) {
                    if (transaction!=null) command.Transaction = transaction;
                    command.Connection = connection; 
                    command.CommandType = System.Data.CommandType.StoredProcedure;
                    command.CommandText = sql;
                    var inputRows = GetDataIntoTableValue(dataItems);
                    SqlParameter parameter = new SqlParameter("@rows", System.Data.SqlDbType.Structured) {
                        Value = inputRows,
                        TypeName = "Forms2025.1095-B_tbl" // table type name.  Must match DB for .ExecuteNonQuery
                     };
                    command.Parameters.Add(parameter); 
                    try {
                        command.ExecuteNonQuery();
                        return new DatabaseOperationResult(true, null, "");
                    }
                    catch (Exception ex) {
                        return new DatabaseOperationResult(false, ex, sql);
                }
            }


        }
    }
}
