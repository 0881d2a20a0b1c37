namespace Drawing___Graph.Drawing___Graph {
    using System;
    using Microsoft.SPOT;
    
    
    /// <summary>
    ///   A strongly-typed resource class, for looking up localized strings, etc.
    /// </summary>
    internal class Resources {
        
        private static global::System.Resources.ResourceManager resourceMan;
        
        public Resources() {
        }
        
        /// <summary>
        ///   Returns the cached ResourceManager instance used by this class.
        /// </summary>
        internal static global::System.Resources.ResourceManager ResourceManager {
            get {
                if ((resourceMan == null)) {
                    resourceMan = new global::System.Resources.ResourceManager("Drawing___Graph.Resources", typeof(Resources).Assembly);
                }
                return resourceMan;
            }
        }
        
        [Serializable]
        internal enum FontResources : short {
            small = 13070,
            NinaB = 18060,
        }
        
        internal static Microsoft.SPOT.Font GetFont(FontResources id) {
            return ((Microsoft.SPOT.Font)(Microsoft.SPOT.ResourceUtility.GetObject(ResourceManager, id)));
        }
    }
}
