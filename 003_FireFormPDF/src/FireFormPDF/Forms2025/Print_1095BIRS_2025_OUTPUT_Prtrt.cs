using FireFormCode;
using FireFormInterfaces;
using RalriTo.Forms2025;
using FireFormInterfaces.Forms2025;
using System;
using System.Collections.Generic;
using System.Linq;
using System.IO;
using System.Reflection;

namespace FireFormPDF.Forms2025 // DO NOT CHANGE NAMESPACE
{
    [FormType("1095-B")]
    [FormYear(2025)]
    [Print("1095BIRS-2025-OUTPUT-Prtrt.pdf")]
    public class Print_1095BIRS_2025_OUTPUT_Prtrt : IPrint, IPhysicalPrint 
    {
        public const string RESOURCE_NAME = "3a87863b-0984-4a7b-b129-208536c83f07";
        public const int FORMS_PER_PAGE = 1;

        public List<I_1095_B> ExtractOperableItems(List<object> objects)
        {
            //Forms that are compatible with this PDF
            Type formType = typeof(I_1095_B);

            return objects.Where(q => formType.IsAssignableFrom(q.GetType()))
                                         .Select(q => (I_1095_B)q).ToList();
        }

        /// <summary>
        /// This function receives a list of forms with data and printing parameters and returns a stream of the PDF
        /// </summary>
        /// <param name="forms">List of classes inherited from IRalriTo</param>
        /// <param name="parameters">Printing parameters</param>
        /// <returns>Stream of the pdf</returns>
        /// <exception cref="Exception">An exception occurs when there are no printable forms in the list</exception>
        public Stream PrintToPDF(List<object> forms, PrintParameters parameters)
        {
            //Extract only compatible forms.
            var operableItems = ExtractOperableItems(forms);

            //If there are no forms found print throw an exception
            if (operableItems.Count == 0)
            {
                throw new Exception("No printable forms found");
            }

            //Get the list of FieldData from the form (can be more than one form)
            List<List<FieldData>> data = new List<List<FieldData>>();
            foreach (I_1095_B form in operableItems)
            {
                data.Add((form as _1095_B).ToFieldData());
            }
            
            //Generate a list of FieldData that shows the contents assigned. (depending on the number of forms per page)
            var pages = FillFormsData(data, FORMS_PER_PAGE, parameters.FormKind == PrintParameters.FormKindEnum.SingleSourceManyForms, parameters.DefaultData);

            //Set the info of the PDF
            var assembly = Assembly.GetExecutingAssembly();
            Stream templateStream = assembly.GetManifestResourceStream(RESOURCE_NAME);
            Generate generator = new Generate(templateStream, parameters.IsDraft, parameters.PrintType == PrintParameters.PrintTypeEnum.Preview);
            
            //foreach page add the data
            foreach (var page in pages)
            {
                generator.ApplyDataToPage(page);
            }
            
            //Save to a memory stream
            string tempFile = Path.GetTempFileName();
            generator.Save(tempFile);
            MemoryStream ms = new MemoryStream(File.ReadAllBytes(tempFile));
            ms.Position = 0;
            File.Delete(tempFile);

            return ms;
        }

        /// <summary>
        /// This function receives a list of forms with data and printer parameters and prints the pdf
        /// </summary>
        /// <param name="forms">List of classes inherited from IRalriTo</param>
        /// <param name="parameters">Printing parameters</param>
        /// <exception cref="Exception">An exception occurs when there are no printable forms in the list</exception>
        public void Print(List<object> forms, PrintParameters parameters)
        {
            //Extract only compatible forms.
            var operableItems = ExtractOperableItems(forms);

            //If there are no forms found print throw an exception
            if (operableItems.Count == 0)
            {
                throw new Exception("No printable forms found");
            }

            //Get the list of FieldData from the form (can be more than one form)
            List<List<FieldData>> data = new List<List<FieldData>>();
            foreach (I_1095_B form in operableItems)
            {
                data.Add((form as _1095_B).ToFieldData());
            }
            
            //Generate a list of FieldData that show the contents assigned. (depending on the number of forms per page)
            var pages = FillFormsData(data, FORMS_PER_PAGE, parameters.FormKind == PrintParameters.FormKindEnum.SingleSourceManyForms, parameters.DefaultData);

            //Set the info of the PDF
            var assembly = Assembly.GetExecutingAssembly();
            Stream templateStream = assembly.GetManifestResourceStream(RESOURCE_NAME);
            Generate generator = new Generate(templateStream, parameters.IsDraft, parameters.PrintType == PrintParameters.PrintTypeEnum.Preview);
            
            //foreach page add the data
            foreach (var page in pages)
            {
                generator.ApplyDataToPage(page);
            }
            
            List<string> lstFiles = generator.SaveToFiles();

            Render rend = new Render(lstFiles, parameters.PrePrintedOffset, parameters.PrePrintedSizeOffset);
            rend.PrintPdf();
        }

        /// <summary>
        /// This function receives a list of list of form data and transform it to a list of lists according to the number of forms per page passed
        /// </summary>
        /// <param name="data">List of list of form data</param>
        /// <param name="numberOfFormsPerPage">Number of forms per page that will be used</param>
        /// <param name="sameRecipientPerPage">Whether the same form is repeated on all the forms of the page</param>
        /// <param name="defaultData">Default field data added to the forms</param>
        /// <returns>List of lists of FieldData according to the number of forms per page passed</returns>
        private List<List<FieldData>> FillFormsData(List<List<FieldData>> data, int numberOfFormsPerPage, bool sameRecipientPerPage, List<FieldData> defaultData)
        {
             List<List<FieldData>> lstPage = new List<List<FieldData>>();
            //Fill data for all the forms on each page.
            if (sameRecipientPerPage)
            {
                //Assign the same form to all the forms in the page
                foreach (List<FieldData> lst in data)
                {
                    List<FieldData> lstForm = new List<FieldData>();
                    for (int i = 1; i <= numberOfFormsPerPage; i++)
                    {
                        foreach (FieldData fd in lst)
                        {
                            var clonedFd = fd.Clone();
                            if (clonedFd.Name.Contains("#"))
                            {
                                clonedFd.Name += i.ToString();
                            }
                            lstForm.Add(clonedFd);
                        }
                        if (defaultData.Count > 0)
                        {
                            lstForm.AddRange(defaultData);
                        }
                    }
                    lstPage.Add(lstForm);
                }
            }
            else
            {
                //Assign the different forms to all the forms in the page
                int formNo = 1;
                List<FieldData> lstForm = new List<FieldData>();
                foreach (List<FieldData> lst in data)
                {
                    foreach (FieldData fd in lst)
                    {
                        var clonedFd = fd.Clone();
                        if (clonedFd.Name.Contains("#"))
                        {
                            clonedFd.Name += formNo.ToString();
                        }
                        lstForm.Add(clonedFd);
                    }
                    if (defaultData.Count > 0)
                    {
                        var lstDefaultData = defaultData.Where(q => q.Name.EndsWith(formNo.ToString())).ToList();
                        lstForm.AddRange(lstDefaultData);
                    }
                    if (formNo >= numberOfFormsPerPage)
                    {
                        lstPage.Add(lstForm);
                        formNo = 0;
                        lstForm = new List<FieldData>();
                    }
                    formNo++;
                }
                if (lstForm.Count > 0)
                {
                    lstPage.Add(lstForm);
                }
            }

            return lstPage;
        }
    }
}
