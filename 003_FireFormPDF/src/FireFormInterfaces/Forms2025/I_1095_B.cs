using System;

namespace FireFormInterfaces.Forms2025
{
    /// <summary>
    /// The boxes of the 2025 Form 1095-B (Health Coverage). The covered-individual arrays hold the
    /// six rows of the first page (23 to 28); CoveredMonths holds each row's twelve months.
    /// </summary>
    public interface I_1095_B
    {
        bool Void { get; }
        bool Corrected { get; }
        // Part I: responsible individual
        string ResponsibleFirstName { get; }
        string ResponsibleMiddleName { get; }
        string ResponsibleLastName { get; }
        string ResponsibleSuffix { get; }
        string ResponsibleTin { get; }
        DateTime? ResponsibleDateOfBirth { get; }
        string ResponsibleStreet { get; }
        string ResponsibleCity { get; }
        string ResponsibleState { get; }
        string ResponsibleCountryZip { get; }
        string OriginOfPolicy { get; }
        // Part II: employer sponsored coverage
        string EmployerName { get; }
        string EmployerEin { get; }
        string EmployerStreet { get; }
        string EmployerCity { get; }
        string EmployerState { get; }
        string EmployerCountryZip { get; }
        // Part III: issuer or other coverage provider
        string IssuerName { get; }
        string IssuerEin { get; }
        string IssuerPhone { get; }
        string IssuerStreet { get; }
        string IssuerCity { get; }
        string IssuerState { get; }
        string IssuerCountryZip { get; }
        // Part IV: covered individuals
        string[] CoveredName { get; }
        string[] CoveredTin { get; }
        DateTime?[] CoveredDateOfBirth { get; }
        bool[] CoveredAll12Months { get; }
        bool[][] CoveredMonths { get; }
    }
}
