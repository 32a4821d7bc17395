// One short example of the host's part: it reads 1095-B forms from a JSON file, finds the plug-in
// for "1095-B" 2025 by its attributes, and prints the forms or stores them.
//   FormHost print FORMS.json TEMPLATE OUTPUT.pdf|--printer [--draft] [--preview]
//   FormHost save FORMS.json CONNECTION-STRING
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Text.Json;
using RalriTo.Forms2025;

// With fewer than three arguments the usage text goes to standard error and the process exits with
// code 2, kept apart from the exit code 1 that a failed save returns.
if (args.Length < 3)
{
    Console.Error.WriteLine("usage: FormHost print FORMS.json TEMPLATE OUTPUT.pdf|--printer [--draft] [--preview]\n       FormHost save FORMS.json CONNECTION-STRING");
    return 2;
}
// The JSON is read into the concrete _1095_B list and then cast to object, because both plug-in
// interfaces take a List<object> of forms.
var forms = JsonSerializer.Deserialize<List<_1095_B>>(File.ReadAllText(args[1])).Cast<object>().ToList();

// Loads the assembly from the application's base directory, not the working directory. Single
// throws when no type fits, or when more than one does.
Type Find(string assemblyFile, Func<Type, bool> fits) =>
    Assembly.LoadFrom(Path.Combine(AppContext.BaseDirectory, assemblyFile)).GetTypes().Single(fits);

if (args[0] == "save")
{
    // GetCustomAttribute returns null when a type lacks the attribute, so the ?. makes that
    // comparison false and skips the type. These are the WelmeTixInterfaces attributes, separate
    // classes from the FireFormInterfaces ones that the print branch checks.
    var type = Find("RalriTo.dll", t => t.GetCustomAttribute<WelmeTixInterfaces.DataOperationsAttribute>() != null
        && t.GetCustomAttribute<WelmeTixInterfaces.FormTypeAttribute>()?.FormType == "1095-B"
        && t.GetCustomAttribute<WelmeTixInterfaces.FormYearAttribute>()?.FormYear == 2025);
    var operations = (WelmeTixInterfaces.IDatabaseOperations)Activator.CreateInstance(type);
    // No transaction is passed, so the call gets null for it.
    var result = operations.Save(forms, new SqlConnection(args[2]), null);
    Console.WriteLine(result.Success ? $"saved {forms.Count} form(s)" : $"failed: {result.Sql}: {result.Exception?.Message}");
    return result.Success ? 0 : 1;
}

// In print mode, args[2] is the template name, matched exactly against the PrintAttribute that
// each candidate type carries.
var plugin = Find("FireFormPDF.dll", t => t.GetCustomAttribute<FireFormInterfaces.PrintAttribute>()?.Template == args[2]
    && t.GetCustomAttribute<FireFormInterfaces.FormTypeAttribute>()?.FormType == "1095-B"
    && t.GetCustomAttribute<FireFormInterfaces.FormYearAttribute>()?.FormYear == 2025);
var parameters = new FireFormInterfaces.PrintParameters
{
    IsDraft = args.Contains("--draft"),
    PrintType = args.Contains("--preview") ? FireFormInterfaces.PrintParameters.PrintTypeEnum.Preview : FireFormInterfaces.PrintParameters.PrintTypeEnum.Print,
};
// The literal "--printer" in the output position picks IPhysicalPrint. Any other value is taken as
// the PDF path, and the plug-in is cast to IPrint; the cast throws if the type does not implement
// that interface.
if (args[3] == "--printer")
{
    ((FireFormInterfaces.IPhysicalPrint)Activator.CreateInstance(plugin)).Print(forms, parameters);
    Console.WriteLine($"printed {forms.Count} form(s) on {plugin.Name}");
}
else
{
    // Both usings dispose at the end of the block, after CopyTo has written the whole stream into
    // the file.
    using var pdf = ((FireFormInterfaces.IPrint)Activator.CreateInstance(plugin)).PrintToPDF(forms, parameters);
    using var file = File.Create(args[3]);
    pdf.CopyTo(file);
    Console.WriteLine($"wrote {args[3]} with {plugin.Name}");
}
return 0;
