/*
 * Holds a tree node's display name, image and preview image resource names, a tag and a visibility
 * flag; values are set in the constructor and can be changed later, but no change notification is
 * raised.
 */
namespace RalteZo.Revit.FramingExtensions4D.Forms
{
    public class TreeNodeInfoVM   
    {
        public string PreviewResourceImage
        {
            get { return _previewResourceImage; }
            set { _previewResourceImage = value; }
        }

        public bool IsVisible { get => _isVisible; set => _isVisible = value; }

        /// <summary>
        /// Nodes start visible unless IsVisible is set to false.
        /// </summary>
        bool _isVisible = true;
        public string DisplayName
        {
            get { return _displayName; }
            set { _displayName = value; }
        } 

        public string ResourceImage
        {
            get { return _resourceImage; }
            set { _resourceImage = value; }
        }

        private string _displayName;

        private string _resourceImage;

        private string _previewResourceImage;


        /// <summary>
        /// Defaults to empty but is overwritten by the class's only constructor.
        /// </summary>
        public string TAG = "";
        public TreeNodeInfoVM(string name, string imageResource,string tag, string previewImageResource)
        {   
            _displayName = name;
            _resourceImage = imageResource;
            _previewResourceImage = previewImageResource;
            TAG = tag;
        }



    }



}
