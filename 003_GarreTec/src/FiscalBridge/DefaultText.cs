namespace FiscalBridge
{
    class DefaultText
    {
        /// <summary>
        /// Returns string-table entry 453 unchanged.
        /// </summary>
        public static string LookupText()
        {
            return StringTable.ReadPackedString(453);
        }
    }
}
