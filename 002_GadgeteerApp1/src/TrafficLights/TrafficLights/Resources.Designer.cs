namespace TrafficLights.TrafficLights {
    using Microsoft.SPOT;
    
    
    internal class Resources {
        
        private static global::System.Resources.ResourceManager resourceMan;
        
        public Resources() {
        }
        
        internal static global::System.Resources.ResourceManager ResourceManager {
            get {
                if (object.ReferenceEquals(resourceMan, null)) {
                    resourceMan = new global::System.Resources.ResourceManager("TrafficLights.Resources", typeof(Resources).Assembly);
                }
                return resourceMan;
            }
        }
        
        internal static Microsoft.SPOT.Font GetFont(Resources.FontResources id) {
            return ((Microsoft.SPOT.Font)(Microsoft.SPOT.ResourceUtility.GetObject(ResourceManager, id)));
        }

        [global::System.Serializable()]
        internal enum FontResources : short {

            small = 13070,
            
            NinaB = 18060,
        }
    }
}
