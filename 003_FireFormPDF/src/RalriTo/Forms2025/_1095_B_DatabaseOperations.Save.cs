/*
 * Turns the items that are 1095-B forms into one table-valued parameter and hands it to ExecuteSql
 * with the save procedure's name. Columns come first from the Boxes table of scalar boxes, then
 * from six covered-individual row groups. Every item's values are built in that same order, so a
 * change to one loop must be made in the other.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Linq;
using WelmeTixInterfaces;
using WelmeTixInterfaces.Forms2025;

namespace RalriTo.Forms2025
{
    public partial class _1095_B_DatabaseOperations
    {
        /// <summary>The stored procedure of Database/Forms2025_1095_B.sql that stores the forms.</summary>
        public const string SAVE_PROCEDURE = "Forms2025.Save_1095_B";

        /// <summary>
        /// Each entry gives a column name, a column type and a getter. The array order is the
        /// column order. Nullable dates use DateTime as the column type, and a missing date is
        /// stored as DBNull.
        /// </summary>
        private static readonly (string Name, Type Type, Func<I_1095_B, object> Value)[] Boxes =
        {
            ("Void", typeof(bool), f => f.Void), ("Corrected", typeof(bool), f => f.Corrected),
            ("ResponsibleFirstName", typeof(string), f => f.ResponsibleFirstName),
            ("ResponsibleMiddleName", typeof(string), f => f.ResponsibleMiddleName),
            ("ResponsibleLastName", typeof(string), f => f.ResponsibleLastName),
            ("ResponsibleSuffix", typeof(string), f => f.ResponsibleSuffix),
            ("ResponsibleTin", typeof(string), f => f.ResponsibleTin),
            ("ResponsibleDateOfBirth", typeof(DateTime), f => f.ResponsibleDateOfBirth),
            ("ResponsibleStreet", typeof(string), f => f.ResponsibleStreet),
            ("ResponsibleCity", typeof(string), f => f.ResponsibleCity),
            ("ResponsibleState", typeof(string), f => f.ResponsibleState),
            ("ResponsibleCountryZip", typeof(string), f => f.ResponsibleCountryZip),
            ("OriginOfPolicy", typeof(string), f => f.OriginOfPolicy),
            ("EmployerName", typeof(string), f => f.EmployerName), ("EmployerEin", typeof(string), f => f.EmployerEin),
            ("EmployerStreet", typeof(string), f => f.EmployerStreet), ("EmployerCity", typeof(string), f => f.EmployerCity),
            ("EmployerState", typeof(string), f => f.EmployerState), ("EmployerCountryZip", typeof(string), f => f.EmployerCountryZip),
            ("IssuerName", typeof(string), f => f.IssuerName), ("IssuerEin", typeof(string), f => f.IssuerEin),
            ("IssuerPhone", typeof(string), f => f.IssuerPhone), ("IssuerStreet", typeof(string), f => f.IssuerStreet),
            ("IssuerCity", typeof(string), f => f.IssuerCity), ("IssuerState", typeof(string), f => f.IssuerState),
            ("IssuerCountryZip", typeof(string), f => f.IssuerCountryZip),
        };

        /// <summary>Stores the items that are 1095-B forms; the others are left out.</summary>
        public DatabaseOperationResult Save(List<object> items, SqlConnection connection, SqlTransaction? transaction)
        {
            // OfType drops anything that is not an I_1095_B. In the tests, the string in the item
            // list never reaches the table.
            return ExecuteSql(items.OfType<I_1095_B>().ToList(), SAVE_PROCEDURE, connection, transaction);
        }

        /// <summary>
        /// One row an item, one column a box, in the order of the table type Forms2025.[1095-B_tbl]:
        /// Parts I to III, then each covered-individual row's name, TIN, birth date, all 12 months and months.
        /// </summary>
        private DataTable GetDataIntoTableValue(List<I_1095_B> dataItems)
        {
            var table = new DataTable();
            // The first 26 columns come from Boxes: Void and Corrected, ten responsible-individual
            // boxes, the policy origin, six employer boxes and seven issuer boxes.
            foreach (var box in Boxes) table.Columns.Add(box.Name, box.Type);
            // Each of the six rows adds 4 + 12 = 16 columns, so the table has 26 + 96 = 122
            // columns in all. The tests check that count.
            for (int row = 1; row <= _1095_B.COVERED_ROWS; row++)
            {
                table.Columns.Add($"Covered{row}Name", typeof(string));
                table.Columns.Add($"Covered{row}Tin", typeof(string));
                table.Columns.Add($"Covered{row}DateOfBirth", typeof(DateTime));
                table.Columns.Add($"Covered{row}All12Months", typeof(bool));
                foreach (string month in _1095_B.Months) table.Columns.Add($"Covered{row}{month}", typeof(bool));
            }
            foreach (var item in dataItems)
            {
                // The first 26 values come from Boxes, in column order.
                var values = Boxes.Select(box => box.Value(item)).ToList();
                for (int row = 0; row < _1095_B.COVERED_ROWS; row++)
                {
                    // At keeps short or missing covered arrays from throwing. A form with a
                    // one-element CoveredName gives null names for rows 2 to 6.
                    values.Add(_1095_B.At(item.CoveredName, row));
                    values.Add(_1095_B.At(item.CoveredTin, row));
                    values.Add(_1095_B.At(item.CoveredDateOfBirth, row));
                    values.Add(_1095_B.At(item.CoveredAll12Months, row));
                    for (int month = 0; month < _1095_B.Months.Length; month++) values.Add(_1095_B.At(_1095_B.At(item.CoveredMonths, row), month));
                }
                // Nulls become DBNull.Value, for missing names, TINs or dates. Bool columns never
                // do, since At returns false for them.
                table.Rows.Add(values.Select(v => v ?? DBNull.Value).ToArray());
            }
            return table;
        }
    }
}
