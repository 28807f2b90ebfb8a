// Stand-in for DevExpress.Utils.Images: the images of an image collection with their key names.
using System.Collections.Generic;
using System.Drawing;

namespace DevExpress.Utils
{
    public class Images
    {
        internal readonly List<Image> List = new List<Image>();
        private readonly Dictionary<int, string> keys = new Dictionary<int, string>();

        public int Count
        {
            get { return List.Count; }
        }

        public Image this[int index]
        {
            get { return index >= 0 && index < List.Count ? List[index] : null; }
        }

        public void SetKeyName(int index, string name)
        {
            keys[index] = name;
        }
    }
}
