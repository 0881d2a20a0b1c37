namespace ReactionGame.ReactionGame {
    using System;
    using Microsoft.SPOT;
    internal class Resources {
        private static System.Resources.ResourceManager manager;
        public Resources() {
        }
        internal static System.Resources.ResourceManager ResourceManager {
            get {
                if (manager == null) {
                    manager = new System.Resources.ResourceManager("ReactionGame.Resources", typeof(Resources).Assembly);
                }
                return manager;
            }
        }
        internal static Microsoft.SPOT.Font GetFont(Resources.FontResources id) {
            return ((Microsoft.SPOT.Font)(ResourceUtility.GetObject(ResourceManager, id)));
        }
        [Serializable()]
        internal enum FontResources : short {
            small = 13070,
            NinaB = 18060,
        }
    }
}
