namespace WelmeTixInterfaces.Forms2025
{
    /// <summary>The 1095-B data contract as the data plug-ins name it: the print side's, unchanged.</summary>
    public interface I_1095_B : FireFormInterfaces.Forms2025.I_1095_B
    {
    }
}
