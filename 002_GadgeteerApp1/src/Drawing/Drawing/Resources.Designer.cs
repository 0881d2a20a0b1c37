namespace Drawing.Drawing
{
    // ReSharper disable RedundantNameQualifier
    /// <summary>
    ///		A strongly-typed resource class, for looking up localized strings, etc.
    /// </summary>
    internal class Resources
    {
        private static System.Resources.ResourceManager manager = null;

        public Resources()
        {
        }

        /// <summary>
        ///		Returns the cached ResourceManager instance used by this class.
        /// </summary>
        internal static System.Resources.ResourceManager
            ResourceManager
        {
            get
            {
                if (Resources.manager == null)
                {
                    Resources.manager = new System.Resources.ResourceManager("Drawing.Resources",
                        typeof (Resources).Assembly);
                }
                return manager;
            }
        }

        /// <summary>
        ///		Retrieves the specified font resource.
        /// </summary>
        internal static Microsoft.SPOT.Font GetFont(Resources.FontResources id)
        {
            return (Microsoft.SPOT.Font) Microsoft.SPOT.ResourceUtility.GetObject(Resources.ResourceManager, id);
        }

        /// <summary>
        ///		Identifiers of the embedded font resources.
        /// </summary>
        [System.Serializable]
        internal enum FontResources : short
        {
            small = 13070,
            NinaB = 18060,
        }
    }
}
