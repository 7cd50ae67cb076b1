/// <summary>
/// A window whose texts come from Translator; LicenseChecker2 keeps a list of them.
/// </summary>
public interface ILocalizedForm
{
}
