/*
 * Builds the settings tree for the smart assemblies window and keeps each tab's preview image in
 * step with the settings object it wraps. The constructor hooks change notifications on the
 * settings and several of its sub-objects to SettingsChangeed. TestInit then adds four tree nodes
 * holding tab providers and forces one refresh. SettingsChangeed walks every node and provider and
 * calls a RefreshTabImages method by reflection, passing SAS, so any provider that defines a
 * public method of that name takes part without a shared interface.
 */
using RalteZo.CommonControls.UI.TreeConfiguration.Classes;
using RalteZo.CommonControls.UI.TreeConfiguration.Classes.Interfaces;
using RalteZo.Revit.FramingExtensions4D.Forms.SmartAssemblies.DimensioningConfig;
using RalteZo.Wpf.Extensions.ObservableCollections;
using Prism.Events;
using System.ComponentModel;

namespace RalteZo.Revit.FramingExtensions4D.Forms
{
    
    public class SmartAssembliesTreeWindowVM : TreeWindowVM
    {

        public Autodesk.Revit.DB.Document ProjectDocument { get; set; }

        private SmartAssembliesSettingsVM _sas = new SmartAssembliesSettingsVM();

        /// <summary>
        /// Replacing the object here changes only what later refreshes read; the handlers hooked in
        /// the constructor stay attached to the earlier settings object.
        /// </summary>
        public SmartAssembliesSettingsVM SAS
        {
            get {

                return _sas; }
            set { _sas = value; }
        }
        public SmartAssembliesTreeWindowVM(SmartAssembliesSettingsVM sas, IEventAggregator eventAggregator = null):base(sas)
        {
            sas._eventAggregator = eventAggregator;
            _sas = sas;


            _sas.PropertyChanged += SettingsChangeed;

            try
            {
                // Guarded because any link of this chain may throw, for example on a null
                // Priorities; the priority item subscription is then skipped and construction goes
                // on.
                _sas.MainElementPriorities.Priorities.ItemPropertyChanged += SettingsChangeed;
            }
            catch
            {

            }



            // Bound to the visibility object's own handler rather than this view model's, so
            // visibility changes do not refresh tab images from here.
            _sas.VisibilityMainElement.PropertyChanged += _sas.VisibilityMainElement.SettingsChangeed;

            _sas.MainElementSplitOnEquality.PropertyChanged += SettingsChangeed;
            // Only entries present now are subscribed; entries added to the list later raise no
            // refresh.
            _sas.DimesnionPrioritys.Priority.ForEach(x => x.PropertyChanged += SettingsChangeed);

            _sas.DimesnionPrioritys.NotePositioningSettings.PropertyChanged += SettingsChangeed;


            TestInit();

        }


        void TestInit()
        {


            var MeGeometryTabs = new CommonDimensioningInViewTabProvider();

            var DimensioningRulesTabProvider = new DimensioningRulesTabProvider();
            var NonStandartCutsTabProvider = new NonStandartCutsTabProvider();
            var StandartCutsTabProvider = new StandartCutsTabProvider();
            var OpeningsTabProvider = new OpeningsTabProvider();
            var JointDimensionsOnSplitTabProvider = new MeSlitOnEqualityTabProvider();


            var SmartDimensioningTabProvider = new SmartDimensioningTabProvider();


            var GeomentryTree = new TreeViewNodeProvider("Main Element Geometry", new ObservableCollectionEx<ITreeViewTabProvider>()
            {

                MeGeometryTabs, DimensioningRulesTabProvider, NonStandartCutsTabProvider, StandartCutsTabProvider, OpeningsTabProvider, JointDimensionsOnSplitTabProvider

            }, "MainElementGeometry");

            GeomentryTree.ImageResourceName = $"pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\SM\\Tree\\MainGeometry.png";


            var GeometrySmartTree = new TreeViewNodeProvider("Smart Dimensions", new ObservableCollectionEx<ITreeViewTabProvider>()
            {
                SmartDimensioningTabProvider
             

            }, "SmartDimensions");


            GeometrySmartTree.ImageResourceName = $"pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\SM\\Tree\\SmartDimensions.png"; ;


            TreeNodes.Add(GeomentryTree);
            TreeNodes.Add(GeometrySmartTree);

            var DimensionPriorityTabProvider = new DimensionPriorityTabProvider();
            TreeViewNodeProvider node;
            // The assignment inside the call keeps the node just added so its image can be set
            // afterwards; node is reused the same way below.
            TreeNodes.Add(node = new TreeViewNodeProvider("Dimensioning Priority & Notes", new ObservableCollectionEx<ITreeViewTabProvider>()
            {
                DimensionPriorityTabProvider
            }, "DimPriority"));

            node.ImageResourceName = $"pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\SM\\Tree\\DimensioningPriority.png";


            var NotePositioningTabProvider = new NotePositioningTabProvider();
            TreeNodes.Add( node= new TreeViewNodeProvider("Note Positioning", new ObservableCollectionEx<ITreeViewTabProvider>()
            {
                NotePositioningTabProvider
            }, "DimPriority"));

            node.ImageResourceName = $"pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\SM\\Tree\\NotePositioning.png";


            // A direct call with null arguments, which SettingsChangeed ignores, so the images
            // match the current settings before any change event fires.
            SettingsChangeed(null, null);
        }

        /// <summary>
        /// Refreshes every provider of every node by method name. Providers without a public
        /// RefreshTabImages get null from GetMethod and are skipped. The inner catch keeps one
        /// provider's failure, which Invoke rethrows wrapped, from halting the rest.
        /// </summary>
        public void SettingsChangeed(object sender, PropertyChangedEventArgs e)
        {
            try
            {
                foreach (var node in TreeNodes)
                {
                    foreach (var prov in node.TabsProvider)
                    {
                        try
                        {
                            prov.GetType().GetMethod("RefreshTabImages")?.Invoke(prov, new object[] { SAS });
                        }
                        catch
                        {


                        }
                    }

                }
            }
            catch { }
        }

    }
}
