/*
 * Two bindable settings objects for dimensioning and view visibility.
 * DimensionSideAndJoinBetweenItem pairs a view position with whether to create dimensions there
 * and whether to join them across positions, and it shows a localized label for the position.
 * VisibilityVM holds front, side and back switches and keeps them consistent in SettingsChangeed:
 * turning on side or back forces front on and locks it, and with both off front becomes editable.
 * GetCopy and the copy constructor produce detached copies.
 */
using RalteZo.Revit.FramingExtensions4D.Annotations;
using System.ComponentModel;
using System.Linq;
using System.Text;
using System.Xml.Serialization;
using AcUiLocalization = Ac.Mui.Localization;

namespace RalteZo.Revit.FramingExtensions4D.Classes.DataClasses.ParamDictionaries
{
    public class DimensionSideAndJoinBetweenItem : INotifyPropertyChanged
    {
        #region INotifyPropertyChanged

        public event PropertyChangedEventHandler PropertyChanged;
        [NotifyPropertyChangedInvocator]
        protected virtual void OnPropertyChanged([System.Runtime.CompilerServices.CallerMemberName] string propertyName = null)
        {
            PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(propertyName));
        }

        #endregion

        public DimensionElementsInViewPosition Position;
        private bool _createDimensions;
        public bool CreateDimensions
        {
            get => _createDimensions;
            set
            {
                _createDimensions = value;
                OnPropertyChanged(nameof(CreateDimensions));
            }

        }

        [XmlIgnore]
        public string Name
        {
            // Front, Back and Sides map to localized labels; any other position shows its enum
            // name.
            get 
            {
                switch (Position)
                {
                    case DimensionElementsInViewPosition.Front:
                        return AcUiLocalization.GetString("labelFrontElementsInView");
                    case DimensionElementsInViewPosition.Back:
                        return AcUiLocalization.GetString("labelBackElementsInView");
                    case DimensionElementsInViewPosition.Sides:
                        return AcUiLocalization.GetString("labelSideElementsInView");
                }
                return Position.ToString();
            }
        }
        public bool JoinDimensionsBetweenPositions { get; set; }
        public DimensionSideAndJoinBetweenItem() { }
    }

    public class VisibilityVM : INotifyPropertyChanged
    {
        /// <summary>
        /// Defaults are front and side on, back off, and front locked read-only.
        /// </summary>
        private bool _front = true;
        private bool _side = true;
        private bool _back;
        private bool _isMainGeomentryFrontReadOnly = true;
        public VisibilityVM()
        {

        }

        /// <summary>
        /// Copies only the three view switches, so IncludePrecastConcreateToConreate and the
        /// read-only flag keep their defaults. The setters raise PropertyChanged, but a new object
        /// has no subscribers yet.
        /// </summary>
        public VisibilityVM(VisibilityVM from)
        {
            Back = from.Back;
            Front = from.Front;
            Side = from.Side;
        }

        #region get,set
        public bool Front
        {
            get => _front;
            set
            {
                _front  = value;
                OnPropertyChanged(nameof(Front));
            }
        }
        public bool Side
        {
            get => _side;
            set
            {
                _side = value;
                OnPropertyChanged(nameof(Side));
            }
        }
        public bool Back
        {
            get => _back;
            set
            {
                _back = value;
                OnPropertyChanged(nameof(Back));
            }
        }
        public bool IncludePrecastConcreateToConreate { get; set; }
        #endregion
        #region INotifyPropertyChanged
        public event PropertyChangedEventHandler PropertyChanged;
        protected void OnPropertyChanged(string name)
        {
            this.PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(name));
        }
        #endregion
        #region IsMainGeomentryFrontReadOnly
        [XmlIgnore]
        public bool IsMainGeomentryFrontReadOnly
        {
            get
            {
                return _isMainGeomentryFrontReadOnly;
            }
            set
            {
                _isMainGeomentryFrontReadOnly = value;
                OnPropertyChanged(nameof(IsMainGeomentryFrontReadOnly));
            }
        }
        /// <summary>
        /// Example: Front is false and the user sets Back true; the else branch locks Front and
        /// sets it true. Each assignment runs only when the value differs. If this handler listens
        /// to this object's own PropertyChanged, the nested notifications therefore find nothing
        /// left to change and stop.
        /// </summary>
        public void SettingsChangeed(object sender, PropertyChangedEventArgs e)
        {
            try
            {
                if (!Side && !Back)
                {
                    if (IsMainGeomentryFrontReadOnly)
                    {
                        IsMainGeomentryFrontReadOnly = false;
                    }
                }
                else
                {
                    if (!IsMainGeomentryFrontReadOnly)
                    {
                        IsMainGeomentryFrontReadOnly = true;
                    }
                    if (!Front)
                    {
                        Front = true;
                    }
                }
            }
            catch { }
        }
        #endregion

        public VisibilityVM GetCopy()
        {
            // MemberwiseClone also copies the event's delegate field. Clearing it keeps the
            // original's subscribers from hearing the copy's changes.
            var copy = (VisibilityVM)this.MemberwiseClone();
            copy.PropertyChanged = null;
            return copy;
        }
    }
}
