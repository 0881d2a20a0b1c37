namespace Tunes.Tunes {
    using System;
    
    
    /// <summary>
    ///   A strongly-typed resource class, for looking up fonts.
    /// </summary>
    internal class Resources {
        private static global::System.Resources.ResourceManager manager;

        internal static global::System.Resources.ResourceManager ResourceManager 
        {
            get
            {
                if (manager == null)
                {
                    manager = new global::System.Resources.ResourceManager("Tunes.Resources",
                        typeof(Resources).Assembly);
                }
              
                return manager;
                
            }
        }
        [global::System.Serializable]
        internal enum FontResources : short {
            small = 13070,
            NinaB = 18060,
        }
        internal static global::Microsoft.SPOT.Font GetFont(Resources.FontResources id) {
            return ((global::Microsoft.SPOT.Font)(global::Microsoft.SPOT.ResourceUtility.GetObject(ResourceManager, id)));
        }
    }
}
