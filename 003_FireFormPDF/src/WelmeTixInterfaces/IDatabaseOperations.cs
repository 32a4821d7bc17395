using System;
using System.Collections.Generic;
using System.Data.SqlClient;

namespace WelmeTixInterfaces
{
    /// <summary>A data plug-in that stores the forms of one type and year.</summary>
    public interface IDatabaseOperations
    {
        DatabaseOperationResult Save(List<object> items, SqlConnection connection, SqlTransaction? transaction);
    }

    /// <summary>What a database operation did: success, or the exception and the SQL that failed.</summary>
    public class DatabaseOperationResult
    {
        public bool Success { get; }
        public Exception? Exception { get; }
        public string Sql { get; }

        public DatabaseOperationResult(bool success, Exception? exception, string sql)
        {
            Success = success;
            Exception = exception;
            Sql = sql;
        }
    }

    /// <summary>The form a data plug-in stores, such as "1095-B".</summary>
    [AttributeUsage(AttributeTargets.Class)]
    public class FormTypeAttribute : Attribute
    {
        public string FormType { get; }
        public FormTypeAttribute(string formType) => FormType = formType;
    }

    /// <summary>The tax year of the forms a data plug-in stores.</summary>
    [AttributeUsage(AttributeTargets.Class)]
    public class FormYearAttribute : Attribute
    {
        public int FormYear { get; }
        public FormYearAttribute(int formYear) => FormYear = formYear;
    }

    /// <summary>Marks a data plug-in for its host.</summary>
    [AttributeUsage(AttributeTargets.Class)]
    public class DataOperationsAttribute : Attribute
    {
    }
}
