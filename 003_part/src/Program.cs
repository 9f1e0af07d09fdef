/// <summary>
/// Entry point that runs the registration routine once and ignores its arguments; the constants
/// hold the program name and COM identifiers.
/// </summary>
class Program
{
    internal const string PROGNAME = "Perform3D";
    internal const string GUID_GUI = "{B78D33F9-661E-4EA5-88A1-A57EE7C9D93D}";

    internal const string CLSID_APIOBJECT = "{11802BD3-0155-4765-BCE5-677CD3021E76}";
    internal const string PROGID_APIOBJECT = "ZENLELIX.Perform3D.API.Pf3DObject";

    internal const string GUID_PROGV2 = "{EE33CEB2-5453-4871-AA91-6D5002249229}";
    internal const string PROGID_PROGV2 = "Perform3Dv1";

    static void Main(string[] args)
    {
        cRegister.Register();
    }
}
