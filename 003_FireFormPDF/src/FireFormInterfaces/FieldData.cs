namespace FireFormInterfaces
{
    /// <summary>The value of one field of a form template.</summary>
    public class FieldData
    {
        public string Name { get; set; }
        public string Value { get; set; }

        public FieldData() { }

        public FieldData(string name, string value)
        {
            Name = name;
            Value = value;
        }

        public FieldData Clone() => new FieldData(Name, Value);
    }
}
