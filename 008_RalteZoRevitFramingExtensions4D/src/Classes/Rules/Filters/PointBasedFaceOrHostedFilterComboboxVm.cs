/*
 * View model for a combo box that chooses whether a rule filter takes all elements, only
 * face-based ones, or only hosted ones. The choice is not stored here: CurrentItem reads and
 * writes FaceOrHostBasedFilter on the wrapped FilterElementsConfiguration, so the model and the
 * combo box always agree. Visibility is set from outside through SetVisibility.
 */
using RalteZo.CommonControls.UI.DisplayModel;
using RalteZo.Revit.FramingDimensioning.BusinessLogic.Model.Rule;
using AcUiLocalization = Ac.Mui.Localization;
using System.Collections.ObjectModel;
using System.Windows;

namespace RalteZo.Revit.FramingExtensions4D.Classes.Rules.Filters
{
    public class PointBasedFaceOrHostedFilterComboboxVm : ComboBoxVm<PointFaceOrHostBasedFilter>
    {
        private readonly FilterElementsConfiguration _model;
        private Visibility _isVisible = Visibility.Collapsed;
        public Visibility IsVisible
        {
            get
            {
                // Expert users never see this box, whatever SetVisibility stored; for anyone else
                // the stored value applies, and it is Collapsed by default.
                if (GLOBAL_SETTINGS.UserProficiencySmartDimensions == RalteZo.CommonControls.UI.UserProficiencyLevel.Expert)
                    return Visibility.Collapsed;
                return _isVisible;
            }
            private set
            {
                SetProperty(ref _isVisible, value);
            }
        }
        public PointBasedFaceOrHostedFilterComboboxVm(FilterElementsConfiguration model)
        {
            _model = model;
            Init();
        }

        /// <summary>
        /// Leaves _model unset; only the item list is built.
        /// </summary>
        public PointBasedFaceOrHostedFilterComboboxVm()
        {
            Init();
        }

        private void Init()
        {
            // Each entry uses the enum name as its key, a localized caption as its text, and the
            // enum value itself.
            AvailableItems = new ObservableCollection<DisplayModel<PointFaceOrHostBasedFilter>>
            {
                new DisplayModel<PointFaceOrHostBasedFilter>(
                    PointFaceOrHostBasedFilter.All.ToString(),
                    AcUiLocalization.GetString("globalCaptionAll"),
                    PointFaceOrHostBasedFilter.All
                ),
                new DisplayModel<PointFaceOrHostBasedFilter>(
                    PointFaceOrHostBasedFilter.OnlyFaceBased.ToString(),
                    AcUiLocalization.GetString("globalCaptionOnlyFaceBased"),
                    PointFaceOrHostBasedFilter.OnlyFaceBased
                ),
                new DisplayModel<PointFaceOrHostBasedFilter>(
                    PointFaceOrHostBasedFilter.OnlyHosted.ToString(),
                    AcUiLocalization.GetString("globalCaptionOnlyHosted"),
                    PointFaceOrHostBasedFilter.OnlyHosted
                ),
            };
        }
        public override PointFaceOrHostBasedFilter CurrentItem
        {
            get => _model.FaceOrHostBasedFilter;
            set
            {
                // Writes straight into the model, then notifies the binding.
                _model.FaceOrHostBasedFilter = value;
                OnPropertyChanged(nameof(CurrentItem));
            }
        }
        public void SetVisibility(Visibility visibility)
        {
            IsVisible = visibility;
        }
    }
}
