/*
 * Holds one 2025 Form 1095-B and flattens it into named template fields for the print side. Its
 * Months and COVERED_ROWS constants and the tolerant At lookup are shared with the database
 * operations, so field names and table columns follow the same row and month order. Scalar boxes
 * become one field each. Each of the six covered-individual rows adds a name, a TIN, a birth date,
 * an all-12-months check and twelve month checks.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using FireFormInterfaces;
using WelmeTixInterfaces.Forms2025;

namespace RalriTo.Forms2025
{
    /// <summary>One 2025 Form 1095-B.</summary>
    public class _1095_B : I_1095_B
    {
        /// <summary>
        /// The index into each inner CoveredMonths array follows this order, with Jan at 0. The
        /// same short names build both the template field names and the database column names.
        /// </summary>
        public static readonly string[] Months = { "Jan", "Feb", "Mar", "Apr", "May", "Jun", "Jul", "Aug", "Sep", "Oct", "Nov", "Dec" };
        public const int COVERED_ROWS = 6;

        public bool Void { get; set; }
        public bool Corrected { get; set; }
        public string ResponsibleFirstName { get; set; }
        public string ResponsibleMiddleName { get; set; }
        public string ResponsibleLastName { get; set; }
        public string ResponsibleSuffix { get; set; }
        public string ResponsibleTin { get; set; }
        public DateTime? ResponsibleDateOfBirth { get; set; }
        public string ResponsibleStreet { get; set; }
        public string ResponsibleCity { get; set; }
        public string ResponsibleState { get; set; }
        public string ResponsibleCountryZip { get; set; }
        public string OriginOfPolicy { get; set; }
        public string EmployerName { get; set; }
        public string EmployerEin { get; set; }
        public string EmployerStreet { get; set; }
        public string EmployerCity { get; set; }
        public string EmployerState { get; set; }
        public string EmployerCountryZip { get; set; }
        public string IssuerName { get; set; }
        public string IssuerEin { get; set; }
        public string IssuerPhone { get; set; }
        public string IssuerStreet { get; set; }
        public string IssuerCity { get; set; }
        public string IssuerState { get; set; }
        public string IssuerCountryZip { get; set; }
        /// <summary>
        /// These defaults have six empty entries, but a deserialized or hand-built form may replace
        /// them with shorter arrays or null. For that reason every read goes through At.
        /// </summary>
        public string[] CoveredName { get; set; } = new string[COVERED_ROWS];
        public string[] CoveredTin { get; set; } = new string[COVERED_ROWS];
        public DateTime?[] CoveredDateOfBirth { get; set; } = new DateTime?[COVERED_ROWS];
        public bool[] CoveredAll12Months { get; set; } = new bool[COVERED_ROWS];
        /// <summary>
        /// The inner month arrays stay null until they are set, and At on a null array yields
        /// false.
        /// </summary>
        public bool[][] CoveredMonths { get; set; } = new bool[COVERED_ROWS][];

        /// <summary>
        /// One field a box, named Line{box}#: the # takes the number of the form's slot on the page.
        /// A check box holds "X" when checked.
        /// </summary>
        public List<FieldData> ToFieldData()
        {
            var fields = new List<FieldData>
            {
                Box("VOID", Check(Void)), Box("CORRECTED", Check(Corrected)),
                Box("1", string.Join(" ", new[] { ResponsibleFirstName, ResponsibleMiddleName, ResponsibleLastName, ResponsibleSuffix }
                    .Where(n => !string.IsNullOrWhiteSpace(n)))),
                Box("2", ResponsibleTin), Box("3", Date(ResponsibleDateOfBirth)), Box("4", ResponsibleStreet),
                Box("5", ResponsibleCity), Box("6", ResponsibleState), Box("7", ResponsibleCountryZip), Box("8", OriginOfPolicy),
                Box("10", EmployerName), Box("11", EmployerEin), Box("12", EmployerStreet), Box("13", EmployerCity),
                Box("14", EmployerState), Box("15", EmployerCountryZip),
                Box("16", IssuerName), Box("17", IssuerEin), Box("18", IssuerPhone), Box("19", IssuerStreet),
                Box("20", IssuerCity), Box("21", IssuerState), Box("22", IssuerCountryZip),
            };
            for (int row = 0; row < COVERED_ROWS; row++)
            {
                // Row 0 becomes line "23" and row 5 becomes "28". The fields are then named like
                // Line23a# for the name and Line23Jan# for January.
                string line = (23 + row).ToString();
                fields.Add(Box(line + "a", At(CoveredName, row)));
                fields.Add(Box(line + "b", At(CoveredTin, row)));
                fields.Add(Box(line + "c", Date(At(CoveredDateOfBirth, row))));
                fields.Add(Box(line + "d", Check(At(CoveredAll12Months, row))));
                // Inner At calls of this kind turn any missing row array, or a short row, into an
                // unchecked box. A row of {true, false, true} checks only Jan and Mar.
                for (int month = 0; month < Months.Length; month++)
                    fields.Add(Box(line + Months[month], Check(At(At(CoveredMonths, row), month))));
            }
            return fields;
        }

        /// <summary>
        /// A null value becomes "" so that every field is always set. The trailing "#" stays in the
        /// name; the tests read such fields as "Line16#1", with the slot number after it.
        /// </summary>
        private static FieldData Box(string box, string value) => new FieldData("Line" + box + "#", value ?? "");
        private static string Check(bool value) => value ? "X" : "";
        /// <summary>
        /// In a custom .NET format, "/" is replaced by the current culture's date separator. Under
        /// the invariant culture, 6 May 1980 gives "05/06/1980", and null gives "".
        /// </summary>
        private static string Date(DateTime? value) => value?.ToString("MM/dd/yyyy") ?? "";
        /// <summary>The value at index, or the default where the array is missing or shorter.</summary>
        internal static T At<T>(T[] values, int index) => values != null && index < values.Length ? values[index] : default;
    }
}
