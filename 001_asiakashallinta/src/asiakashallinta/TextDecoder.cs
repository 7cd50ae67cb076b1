namespace asiakashallinta
{
    /// <summary>
    /// The five hidden parts of Pankkiyhteys.exe.config, the bank helper's WCF client configuration
    /// (placeholders ##1## bank URL, ##2## client and ##3## server certificate serial; the second and
    /// fourth part are the debug tracing). The program keeps these strings hidden. Their encoded
    /// form is not in the repository and no decoder is written here, so every part is empty and the
    /// helper finds no endpoint configuration.
    /// </summary>
    public static class TextDecoder
    {
        public static string DecodedFirst { get { return string.Empty; } }
        public static string DecodedSecond { get { return string.Empty; } }
        public static string DecodedThird { get { return string.Empty; } }
        public static string DecodedFourth { get { return string.Empty; } }
        public static string DecodedFifth { get { return string.Empty; } }
    }
}
