using System;

namespace GadgeteerApp1
{
    class Resources
    {
        static System.Resources.ResourceManager manager;
        public Resources() { }

        internal static System.Resources.ResourceManager ResourceManager
        {
            get { return manager ?? (manager = new System.Resources.ResourceManager("GadgeteerApp1.Resources", typeof(Resources).Assembly)); }
        }
        internal static Microsoft.SPOT.Font GetFont(FontResources id) // 글꼴 이름에 일치하는 Font 개체를 반환합니다.
        {
            return (Microsoft.SPOT.Font)Microsoft.SPOT.ResourceUtility.GetObject(ResourceManager, id);
        }
        [Serializable]
        internal enum FontResources : short
        {
            small = 13070,
            NinaB = 18060,
        }
    }
}
