namespace VBStopWatch.VBStopWatch
{
    using System;
    
    internal class Resources
    {
        
        private static global::System.Resources.ResourceManager manager;

        public Resources()
        {
        }

        internal static global::System.Resources.ResourceManager ResourceManager
        {
            get
            {
                if ((manager == null))
                {
                    manager = new global::System.Resources.ResourceManager("VBStopWatch.Resources", typeof(Resources).Assembly);
                }
                return manager;
            }
        }
        internal static global::Microsoft.SPOT.Font GetFont(FontResources id)
        {
            return ((global::Microsoft.SPOT.Font)(global::Microsoft.SPOT.ResourceUtility.GetObject(ResourceManager, id)));
        }

        [global::System.SerializableAttribute()]
        internal enum FontResources : short
        {
            small = 13070,

            NinaB = 18060,
        }
    }
}
