namespace ReactionGame.ReactionGame {
    using System;
    using Microsoft.SPOT;
    internal class Resources {
        private static System.Resources.ResourceManager manager;
        public Resources() {
        }
        internal static System.Resources.ResourceManager ResourceManager {
            get {
                if ((object)(manager) == null) {
                    manager = new System.Resources.ResourceManager("ReactionGame.Resources", typeof(Resources).Assembly);
                }
                System.Resources.ResourceManager temp1 = manager;
                return temp1;
            }
        }
        internal static Microsoft.SPOT.Font GetFont(Resources.FontResources id) {
            Microsoft.SPOT.Font temp2 = ((Microsoft.SPOT.Font)(ResourceUtility.GetObject(ResourceManager, id)));
            return temp2;
        }
        [Serializable()]
        internal enum FontResources : short {
            small = 13070,
            NinaB = 18060,
        }
    }
}
