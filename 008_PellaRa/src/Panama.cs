namespace PellaRa
{
    /// <summary>
    /// Panamanian document format data shared by the senders.
    /// </summary>
    public static class Panama
    {
        /// <summary>
        /// Format version sent in the DigiFact document (the "1.00" the Torrinia form also sends).
        /// </summary>
        public const string Version = "1.00";
    }
}
