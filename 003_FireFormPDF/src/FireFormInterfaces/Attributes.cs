using System;

namespace FireFormInterfaces
{
    /// <summary>The form a print plug-in prints, such as "1095-B".</summary>
    [AttributeUsage(AttributeTargets.Class)]
    public class FormTypeAttribute : Attribute
    {
        public string FormType { get; }
        public FormTypeAttribute(string formType) => FormType = formType;
    }

    /// <summary>The tax year of the forms a print plug-in prints.</summary>
    [AttributeUsage(AttributeTargets.Class)]
    public class FormYearAttribute : Attribute
    {
        public int FormYear { get; }
        public FormYearAttribute(int formYear) => FormYear = formYear;
    }

    /// <summary>The template a print plug-in prints on.</summary>
    [AttributeUsage(AttributeTargets.Class)]
    public class PrintAttribute : Attribute
    {
        public string Template { get; }
        public PrintAttribute(string template) => Template = template;
    }
}
