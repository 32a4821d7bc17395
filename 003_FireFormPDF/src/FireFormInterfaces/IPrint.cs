using System.Collections.Generic;
using System.IO;

namespace FireFormInterfaces
{
    /// <summary>A print plug-in that renders forms to a PDF.</summary>
    public interface IPrint
    {
        Stream PrintToPDF(List<object> forms, PrintParameters parameters);
    }

    /// <summary>A print plug-in that sends forms to the printer.</summary>
    public interface IPhysicalPrint
    {
        void Print(List<object> forms, PrintParameters parameters);
    }
}
