using System.Collections.Generic;
using System.Drawing;

namespace FireFormInterfaces
{
    /// <summary>How a host asks a print plug-in to lay out and render its forms.</summary>
    public class PrintParameters
    {
        public enum FormKindEnum { ManySourcesManyForms, SingleSourceManyForms }
        public enum PrintTypeEnum { Print, Preview }

        /// <summary>SingleSourceManyForms repeats each form in every slot of its page.</summary>
        public FormKindEnum FormKind { get; set; }
        /// <summary>Fields added to the forms; a field reaches the forms whose number its name ends in.</summary>
        public List<FieldData> DefaultData { get; set; } = new List<FieldData>();
        public bool IsDraft { get; set; }
        /// <summary>Preview keeps the fields viewable; Print flattens them.</summary>
        public PrintTypeEnum PrintType { get; set; }
        /// <summary>Points each printed page is moved by, to fit pre-printed forms.</summary>
        public PointF PrePrintedOffset { get; set; }
        /// <summary>Points added to each printed page's width and height, to scale it to pre-printed forms.</summary>
        public SizeF PrePrintedSizeOffset { get; set; }
    }
}
