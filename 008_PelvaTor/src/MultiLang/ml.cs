namespace MultiLang
{
    /// <summary>
    /// Text lookup for the user interface: each text carries its number and its English wording.
    /// </summary>
    // ReSharper disable once InconsistentNaming
    internal static class ml
    {
        /// <summary>
        /// Returns the text shown for text number <paramref name="id"/>. Only the English texts
        /// ship with the program, so the wording given is the text.
        /// </summary>
        public static string ml_string(int id, string text)
        {
            return text;
        }
    }
}
