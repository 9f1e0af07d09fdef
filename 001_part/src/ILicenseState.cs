/// <summary>
/// Defines a license state that is attached to a LicenseContext and then answers integer
/// validation, status and level queries, supplies message and lookup text, and reports whether a
/// message was shown or a trial license registered.
/// </summary>
public interface ILicenseState
{
    void Attach(LicenseContext context);

    int Validate(bool value);

    int Check(bool value);

    int GetStatus();

    int GetCode();

    string GetMessage();

    void SetFlag(bool value);

    int Compare(string first, string second);

    int Register(string first, string second);

    bool MessageShown { get; }

    bool TrialLicenseRegistered { get; }

    string Lookup(string key);

    string Format(string first, string second);

    string FormatWithIndex(int index, string first, string second);

    string GetText(int id, string text);

    string GetTextById(int id);

    int GetLevel();
}
