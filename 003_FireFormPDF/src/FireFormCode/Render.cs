using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using iTextSharp.text;
using iTextSharp.text.pdf;

namespace FireFormCode
{
    /// <summary>
    /// Sends PDF files to the printer, each page moved by the offset and scaled by the size offset
    /// so that it lands on pre-printed forms, and deletes each file once it is printed. The printer is
    /// reached through the print command named by the setting FIREFORM_PRINT_COMMAND (an environment
    /// variable), the system's lp by default.
    /// </summary>
    public class Render
    {
        private readonly List<string> files;
        private readonly PointF offset;
        private readonly SizeF sizeOffset;

        public static string PrintCommand =>
            Environment.GetEnvironmentVariable("FIREFORM_PRINT_COMMAND") is string command && command.Length > 0 ? command : "lp";

        public Render(List<string> files, PointF offset, SizeF sizeOffset)
        {
            this.files = files;
            this.offset = offset;
            this.sizeOffset = sizeOffset;
        }

        public void PrintPdf()
        {
            foreach (string file in files)
            {
                string placed = Place(file);
                using (var print = Process.Start(new ProcessStartInfo(PrintCommand) { ArgumentList = { placed }, UseShellExecute = false }))
                {
                    print.WaitForExit();
                    if (print.ExitCode != 0)
                        throw new Exception($"{PrintCommand} failed with exit code {print.ExitCode} for {file}");
                }
                File.Delete(placed);
                File.Delete(file);
            }
        }

        /// <summary>
        /// A copy of the file whose pages are scaled and moved by the offsets. Its fields are flattened
        /// first: an imported page keeps only the page's content, not the values its fields hold.
        /// </summary>
        private string Place(string file)
        {
            string placed = Path.GetTempFileName();
            var source = new PdfReader(file);
            var flat = new MemoryStream();
            new PdfStamper(source, flat) { FormFlattening = true }.Close();
            source.Close();
            var reader = new PdfReader(flat.ToArray());
            using (var output = new FileStream(placed, FileMode.Create))
            {
                var document = new Document(reader.GetPageSize(1));
                var writer = PdfWriter.GetInstance(document, output);
                document.Open();
                for (int page = 1; page <= reader.NumberOfPages; page++)
                {
                    var size = reader.GetPageSize(page);
                    document.SetPageSize(size);
                    document.NewPage();
                    float scaleX = (size.Width + sizeOffset.Width) / size.Width;
                    float scaleY = (size.Height + sizeOffset.Height) / size.Height;
                    writer.DirectContent.AddTemplate(writer.GetImportedPage(reader, page), scaleX, 0, 0, scaleY, offset.X, offset.Y);
                }
                document.Close();
            }
            reader.Close();
            return placed;
        }
    }
}
