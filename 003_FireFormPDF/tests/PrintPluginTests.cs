/*
 * Checks the print plug-ins through their IPrint and IPhysicalPrint interfaces. Preview output
 * should keep per-page renamed fields, and print output should be flattened, with a DRAFT mark on
 * drafts. Default fields should reach the forms by slot number, and non-form input should be
 * refused. Physical printing should send moved and scaled pages to the command named in
 * FIREFORM_PRINT_COMMAND and leave no temporary PDFs behind. Flattened text is found by walking
 * each page's content and its nested form XObjects.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Text;
using FireFormInterfaces;
using FireFormPDF.Forms2025;
using iTextSharp.text.pdf;
using RalriTo.Forms2025;
using Xunit;

public class PrintPluginTests
{
    /// <summary>
    /// Sets one covered row with three months: Jan is checked, Feb is not, Mar is checked. The nine
    /// months after those come out unchecked through At.
    /// </summary>
    private static _1095_B Form(string issuer, string person) => new _1095_B
    {
        IssuerName = issuer, ResponsibleFirstName = person, ResponsibleLastName = "Doe", Corrected = true,
        CoveredName = new[] { person + " Doe" }, CoveredMonths = new[] { new[] { true, false, true } },
    };

    private static readonly List<object> TwoForms = new List<object> { Form("Blue Plan", "Ann"), Form("Green Plan", "Bo") };

    /// <summary>
    /// Casts the returned stream to MemoryStream, so these tests expect the plug-ins to return one.
    /// </summary>
    private static PdfReader Pdf(IPrint plugin, List<object> forms, PrintParameters parameters)
    {
        using var stream = plugin.PrintToPDF(forms, parameters);
        return new PdfReader(((MemoryStream)stream).ToArray());
    }

    /// <summary>The page's content with the content of the form XObjects it draws, where flattened fields land.</summary>
    private static string Text(PdfReader pdf, int page) => Encoding.Latin1.GetString(pdf.GetPageContent(page)) + XObjects(pdf.GetPageN(page));

    /// <summary>
    /// Walks the XObject dictionary under Resources and recurses into each stream's own resources.
    /// Latin1 keeps one character per byte, so PDF operators and strings can be searched as text.
    /// </summary>
    private static string XObjects(PdfDictionary drawer)
    {
        var text = new StringBuilder();
        var xobjects = drawer.GetAsDict(PdfName.Resources)?.GetAsDict(PdfName.Xobject);
        foreach (var key in xobjects?.Keys ?? new List<PdfName>())
            if (PdfReader.GetPdfObject(xobjects.Get(key)) is PrStream stream)
                text.Append(Encoding.Latin1.GetString(PdfReader.GetStreamBytes(stream))).Append(XObjects(stream));
        return text.ToString();
    }

    [Theory]
    [InlineData(typeof(Print_1095BIRS_2025_FrVwng))]
    [InlineData(typeof(Print_1095BIRS_2025_OUTPUT_Prtrt))]
    public void PreviewHasOnePageAFormWithItsValues(Type pluginType)
    {
        var pdf = Pdf((IPrint)Activator.CreateInstance(pluginType), TwoForms, new PrintParameters { PrintType = PrintParameters.PrintTypeEnum.Preview });

        Assert.Equal(2, pdf.NumberOfPages);
        // The name is the field Line16#, then slot 1, then "_p1" for page 1, the suffix that
        // preview rendering appends per page.
        Assert.Equal("Blue Plan", pdf.AcroFields.GetField("Line16#1_p1"));
        Assert.Equal("Green Plan", pdf.AcroFields.GetField("Line16#1_p2"));
        Assert.Equal("Bo Doe", pdf.AcroFields.GetField("Line1#1_p2"));
        Assert.Equal("X", pdf.AcroFields.GetField("LineCORRECTED#1_p1"));
        // Line23Mar is row 0, month index 2, which is true and so holds "X". Feb is false and
        // holds "".
        Assert.Equal("X", pdf.AcroFields.GetField("Line23Mar#1_p1"));
        Assert.Equal("", pdf.AcroFields.GetField("Line23Feb#1_p1"));
    }

    [Fact]
    public void BackerHasOneBlankPageAForm()
    {
        // Default parameters give PrintType Print, the first enum member, and IsDraft false.
        var pdf = Pdf(new Print_1095BIRS_2025_Prtrt_Bckr(), TwoForms, new PrintParameters());

        Assert.Equal(2, pdf.NumberOfPages);
        Assert.Empty(pdf.AcroFields.Fields);
    }

    [Fact]
    public void PrintOutputIsFlattenedAndDraftsAreMarked()
    {
        var pdf = Pdf(new Print_1095BIRS_2025_OUTPUT_Prtrt(), TwoForms, new PrintParameters { IsDraft = true });

        Assert.Empty(pdf.AcroFields.Fields);
        // "(DRAFT)" is how the text appears as a string operand in the content.
        Assert.All(new[] { 1, 2 }, page => Assert.Contains("(DRAFT)", Text(pdf, page)));
        Assert.Contains("Green Plan", Text(pdf, 2));
        // Without IsDraft, the same output must carry no mark.
        Assert.DoesNotContain("DRAFT", Text(Pdf(new Print_1095BIRS_2025_OUTPUT_Prtrt(), TwoForms, new PrintParameters()), 1));
    }

    [Fact]
    public void DefaultDataReachesTheFormsWhoseNumberItsNameEndsIn()
    {
        var defaults = new List<FieldData> { new FieldData("Line8#1", "B"), new FieldData("Line8#2", "Z") };
        var preview = PrintParameters.PrintTypeEnum.Preview;

        var many = Pdf(new Print_1095BIRS_2025_FrVwng(), TwoForms, new PrintParameters { PrintType = preview, DefaultData = defaults });
        // Page 2 also shows "B": each page holds its form in slot 1, so the default named Line8#1
        // reaches both pages.
        Assert.Equal("B", many.AcroFields.GetField("Line8#1_p2"));

        var single = Pdf(new Print_1095BIRS_2025_FrVwng(), TwoForms,
            new PrintParameters { PrintType = preview, DefaultData = defaults, FormKind = PrintParameters.FormKindEnum.SingleSourceManyForms });
        // SingleSourceManyForms still gives one page per form here, with the second form on page
        // 2.
        Assert.Equal(2, single.NumberOfPages);
        Assert.Equal("Green Plan", single.AcroFields.GetField("Line16#1_p2"));
        Assert.Equal("B", single.AcroFields.GetField("Line8#1_p1"));
    }

    [Fact]
    public void NoCompatibleFormIsRefused()
    {
        var plugin = new Print_1095BIRS_2025_FrVwng();
        var other = new List<object> { "not a form" };

        // Both interfaces reject a list with no 1095-B form, using the same message.
        Assert.Equal("No printable forms found", Assert.Throws<Exception>(() => plugin.PrintToPDF(other, new PrintParameters())).Message);
        Assert.Equal("No printable forms found", Assert.Throws<Exception>(() => plugin.Print(other, new PrintParameters())).Message);
    }

    [Fact]
    public void PrintSendsEachPageMovedAndScaledToThePrintCommand()
    {
        // This is a unique directory where the stub printer named below is expected to keep each
        // job it receives.
        string kept = Path.Combine(Path.GetTempPath(), "printer-" + Guid.NewGuid().ToString("N"));
        Environment.SetEnvironmentVariable("STUB_PRINTER_DIR", kept);
        // PrintCommand reads this variable on every call, so setting it here takes effect for the
        // Print call below.
        Environment.SetEnvironmentVariable("FIREFORM_PRINT_COMMAND", Path.Combine(AppContext.BaseDirectory, "stubs", "printer", "lp"));

        // On a 612-point-wide page, scaleX = (612 + 61.2) / 612 = 1.1. scaleY stays 1, because the
        // height offset is 0.
        new Print_1095BIRS_2025_OUTPUT_Prtrt().Print(TwoForms, new PrintParameters
        {
            PrePrintedOffset = new PointF(10, 20), PrePrintedSizeOffset = new SizeF(61.2f, 0),
        });

        var jobs = Directory.GetFiles(kept).OrderBy(f => f).Select(f => new PdfReader(f)).ToList();
        Assert.Equal(2, jobs.Count);
        // The expected matrix holds the scale 1.1 and 1, followed by the 10, 20 offset.
        Assert.Contains("1.1 0 0 1 10 20 cm", Text(jobs[0], 1));

        string temp = Directory.CreateDirectory(Path.Combine(kept, "temp")).FullName;
        // On Unix, .NET's temp path follows TMPDIR, so the temp files made during this print land
        // in the temp subdirectory. The variable is cleared in finally.
        Environment.SetEnvironmentVariable("TMPDIR", temp);
        try
        {
            new Print_1095BIRS_2025_FrVwng().Print(TwoForms, new PrintParameters { PrintType = PrintParameters.PrintTypeEnum.Preview });
        }
        finally
        {
            Environment.SetEnvironmentVariable("TMPDIR", null);
        }
        // Preview pages are flattened before printing, so the form's value shows in the file whose
        // name sorts last.
        Assert.Contains("Green Plan", Text(new PdfReader(Directory.GetFiles(kept).OrderBy(f => f).Last()), 1));
        // Every temp file holding a PDF must have been deleted after printing.
        Assert.DoesNotContain(Directory.GetFiles(temp, "*.tmp"), f => File.ReadAllText(f).StartsWith("%PDF"));
    }
}
