using System.Globalization;

/// <summary>
/// Stand-in for the program's hidden string table, which is not part of these sources.
/// Each id answers with its own decimal text, so that distinct ids stay distinct INI keys.
/// </summary>
internal static class StringLookup
{
    public static string Get(int id)
    {
        return id.ToString(CultureInfo.InvariantCulture);
    }
}
