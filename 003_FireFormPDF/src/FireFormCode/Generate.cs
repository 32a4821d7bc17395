using System.Collections.Generic;
using System.IO;
using FireFormInterfaces;
using iTextSharp.text;
using iTextSharp.text.pdf;

namespace FireFormCode
{
    /// <summary>
    /// Fills a PDF form template, one page at a time. A draft is marked DRAFT on every page;
    /// preview output keeps its fields (renamed Name_pN for page N, so pages don't share values),
    /// print output is flattened.
    /// </summary>
    public class Generate
    {
        private readonly byte[] template;
        private readonly bool isDraft;
        private readonly bool isPreview;
        private readonly List<byte[]> pages = new List<byte[]>();

        public Generate(Stream templateStream, bool isDraft, bool isPreview)
        {
            using (var copy = new MemoryStream())
            {
                templateStream.CopyTo(copy);
                template = copy.ToArray();
            }
            this.isDraft = isDraft;
            this.isPreview = isPreview;
        }

        /// <summary>Adds one page from the template with the fields given filled in.</summary>
        public void ApplyDataToPage(List<FieldData> fields)
        {
            var output = new MemoryStream();
            var reader = new PdfReader(template);
            var stamper = new PdfStamper(reader, output);
            var form = stamper.AcroFields;
            foreach (var field in fields)
                form.SetField(field.Name, field.Value);
            if (isPreview)
            {
                foreach (string name in new List<string>(form.Fields.Keys))
                    form.RenameField(name, name + "_p" + (pages.Count + 1));
            }
            stamper.FormFlattening = !isPreview;
            if (isDraft)
            {
                for (int page = 1; page <= reader.NumberOfPages; page++)
                {
                    var box = reader.GetPageSize(page);
                    var over = stamper.GetOverContent(page);
                    over.BeginText();
                    over.SetFontAndSize(BaseFont.CreateFont(BaseFont.HELVETICA_BOLD, BaseFont.WINANSI, false), 72);
                    over.SetColorFill(BaseColor.LightGray);
                    over.ShowTextAligned(Element.ALIGN_CENTER, "DRAFT", box.Width / 2, box.Height / 2, 45);
                    over.EndText();
                }
            }
            stamper.Close();
            reader.Close();
            pages.Add(output.ToArray());
        }

        /// <summary>Writes all pages as one PDF.</summary>
        public void Save(string path)
        {
            using (var file = new FileStream(path, FileMode.Create))
            {
                var copy = new PdfCopyFields(file);
                foreach (var page in pages)
                    copy.AddDocument(new PdfReader(page));
                copy.Close();
            }
        }

        /// <summary>Writes each page to a file of its own and returns their paths, in order.</summary>
        public List<string> SaveToFiles()
        {
            var files = new List<string>();
            foreach (var page in pages)
            {
                string path = Path.GetTempFileName();
                File.WriteAllBytes(path, page);
                files.Add(path);
            }
            return files;
        }
    }
}
