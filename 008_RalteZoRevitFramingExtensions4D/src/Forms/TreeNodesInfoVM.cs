/*
 * Builds, for each framing configuration, the list of settings-tree node descriptors: caption,
 * icon pack URI, visibility and preview-image key. Static factories start from a fresh instance,
 * whose field initializers give generic Tree-folder icons and localized captions. They then
 * overwrite what differs for floor, roof, log, nailer, siding, vertical-siding and batten setups,
 * and several factories chain onto another factory's result. The (ft, mt) constructor adopts a
 * floor or roof template's node objects through SetTo, and the collection SetTo pushes the nodes
 * onto live tree tabs by fixed TAG strings. GetPreviewImage and SetTabNames later derive preview
 * keys and sub-tab captions from Ct, Ft and stud types. Several results depend on GLOBAL_STATE and
 * on GLOBAL_SETTINGS.OPEN_ALL_TREE, which forces concrete-gated nodes visible and stops visibility
 * being pushed to tabs.
 */
using RalteZo.Wpf.Extensions.ObservableCollections;
using RalteZo.Revit.FramingExtensions4D.Classes.DataClasses;
using System;
using System.Linq;
using static RalteZo.Revit.FramingExtensions4D.Classes.DataClasses.DefaultConfig.Config;

namespace RalteZo.Revit.FramingExtensions4D.Forms
{
    /// <summary>
    /// Holds one TreeNodeInfoVM per settings-tree node, plus the host and configuration that
    /// produced them. An instance acts as a template: its nodes are copied onto another instance or
    /// onto live tabs, and it is queried for preview keys and tab captions. The instance is not
    /// bound to the tree itself.
    /// </summary>
    public class TreeNodesInfoVM
    {
        /// <summary>
        /// Neither constructor assigns this field, so it keeps its enum default until a factory,
        /// the Ct setter or SetTo writes it. GetPreviewImage and GetTabName both read it, so a bare
        /// instance gets whatever prefix and names that default value selects.
        /// </summary>
        private ConfigurationType ct;
        /// <summary>
        /// Starts as FloorFrame, not WallFrame. An instance made with the parameterless constructor
        /// and never updated therefore reports FloorFrame, and GetPreviewImage then gives the
        /// "Floor" prefix when Ct is Wood. The (ft, mt) constructor and the floor and roof
        /// factories overwrite it.
        /// </summary>
        private FrameHostType _ft = FrameHostType.FloorFrame;
        /// <summary>
        /// Field initializers run before either constructor body, so every instance starts with
        /// these generic Tree-folder icons and captions, and the factories overwrite what differs.
        /// Each caption text is fetched from FramingLocalizationUtils once, when the instance is
        /// built.
        /// </summary>
        private TreeNodeInfoVM _commonSettings =new TreeNodeInfoVM(Classes.Utils.FramingLocalizationUtils.GetString("globalCaptionCommonSettings",""),
                "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\Common_Settings.png",
                  "CommonSettings", "WallFrame");
        /// <summary>
        /// The literal caption here is only a starting value. The parameterless constructor, which
        /// every construction path reaches (the (ft, mt) constructor chains to it), replaces
        /// WallFraming's DisplayName with a host-dependent caption.
        /// </summary>
        private TreeNodeInfoVM _wallFraming = new TreeNodeInfoVM("Wall Framing",
                "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\Common_Settings.png",
                 "WallFraming", "OpeningFrame");

        private TreeNodeInfoVM _windowFraming = new TreeNodeInfoVM(Classes.Utils.FramingLocalizationUtils.GetString("globalCaptionWindowFraming", ""),
                "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\Window_Framing.png",
                 "WindowFraming", "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\Window_Framing.png");
        private TreeNodeInfoVM _doorFraming = new TreeNodeInfoVM(Classes.Utils.FramingLocalizationUtils.GetString("globalCaptionDoorFraming", ""),
                 "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\Door_Framing.png",
                 "DoorFraming", "DoorFraming");
        private TreeNodeInfoVM _openingFraming = new TreeNodeInfoVM(Classes.Utils.FramingLocalizationUtils.GetString("globalCaptionOpeningFraming", ""),
                  "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\Opening_Framing.png",
                   "OpeningFraming", "OpeningFrame");

        private TreeNodeInfoVM _lConnection = new TreeNodeInfoVM(Classes.Utils.FramingLocalizationUtils.GetString("globalCaptionLConnection",""),
                 "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\L_Connections.png",
                  "LConnection", "OpeningFrame");
        private TreeNodeInfoVM _tConnection = new TreeNodeInfoVM(Classes.Utils.FramingLocalizationUtils.GetString("globalCaptionTConnection", ""),
                  "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\T_Connections.png",
                   "TConnection", "OpeningFrame");
        private TreeNodeInfoVM _fConnection = new TreeNodeInfoVM(Classes.Utils.FramingLocalizationUtils.GetString("globalCaptionFreeEndConnection", ""),
                  "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\Free_End_Connection.png",
                   "FConnection", "OpeningFrame");
        private TreeNodeInfoVM _vConnection = new TreeNodeInfoVM(Classes.Utils.FramingLocalizationUtils.GetString("globalCaptionVConnectionTree", ""),
                 "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\V_Connections.png",
                  "VConnection", "OpeningFrame");
        private TreeNodeInfoVM _ridge = new TreeNodeInfoVM(Classes.Utils.FramingLocalizationUtils.GetString("globalCaptionRidgeStud",""),
                  "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\Ridge.png",
                   "Ridge", "OpeningFrame");
        private TreeNodeInfoVM _nogging = new TreeNodeInfoVM(Classes.Utils.FramingLocalizationUtils.GetString("globalCaptionNogging1",""),
                 "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\Noging.png",
                  "Nogging", "Nogging");
        /// <summary>
        /// This node, _verticalNogging and all the nodes after it share the third string "Nogging"
        /// with _nogging, so that string alone cannot tell them apart. The collection-based SetTo
        /// matches live tabs by its own fixed strings instead.
        /// </summary>
        private TreeNodeInfoVM _nogging2 = new TreeNodeInfoVM(Classes.Utils.FramingLocalizationUtils.GetString("globalCaptionNogging2",""),
               "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\Noging.png",
                "Nogging", "Bridging");
        private TreeNodeInfoVM _verticalNogging = new TreeNodeInfoVM(Classes.Utils.FramingLocalizationUtils.GetString("globalCaptionVerticalNoggingTree", ""),
             "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\SecondaryNoging.png",
              "Nogging", "SecondaryNoggingNotAlternating");
        /// <summary>
        /// The cut-openings, additional-element, hole and detail nodes below start with wall
        /// captions. The floor and roof factories switch some of them to floor-specific caption
        /// keys, and the log, nailer and siding factories mostly hide them.
        /// </summary>
        private TreeNodeInfoVM _cutOpenings = new TreeNodeInfoVM(Classes.Utils.FramingLocalizationUtils.GetString("tabHorizontalServiceHoles",""),
             "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\CutOpenings.png",
              "Nogging", "HorizontalServiceHoles");
        private TreeNodeInfoVM _horAdditionalElements = new TreeNodeInfoVM(Classes.Utils.FramingLocalizationUtils.GetString("treeHorizontalAdditionalElements",""),
             "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\AddHor.png",
              "Nogging", "AddHorElement");
        private TreeNodeInfoVM _vertHolesElements = new TreeNodeInfoVM(Classes.Utils.FramingLocalizationUtils.GetString("tabVerticalServiceHoles",""),
             "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\VerticalHoles.png",
              "Nogging", "AddVerHoles");
        private TreeNodeInfoVM _detailsOnStud = new TreeNodeInfoVM(Classes.Utils.FramingLocalizationUtils.GetString("tabDetailsOnStud", ""),
             "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\VerticalHoles.png",
              "Nogging", "AddDetailsonHorizontal");
        private TreeNodeInfoVM _detailsOnHorElements = new TreeNodeInfoVM(Classes.Utils.FramingLocalizationUtils.GetString("tabDetailsOnHorizontal",""),
             "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\DetailsOnHorizontal.png",
              "Nogging", "AddDetailsonHorizontal");
        private TreeNodeInfoVM _verAdditionalElements = new TreeNodeInfoVM(Classes.Utils.FramingLocalizationUtils.GetString("globalCaptionAdditionalStud", ""),
             "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\AddVer.png",
              "Nogging", "AddVerElement");
        /// <summary>
        /// Bracing keeps its own image in every factory. Its preview key is never given a host
        /// prefix, because both the floor and roof factories assign it back unchanged.
        /// </summary>
        private TreeNodeInfoVM _brace = new TreeNodeInfoVM(Classes.Utils.FramingLocalizationUtils.GetString("globalCaptionBracing",""),
             "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\Bracing.png",
              "Brace", "Bracing");

        /// <summary>
        /// A plain stored value. Changing Ft afterwards does not re-derive any image, caption or
        /// visibility, because those are fixed when a constructor or factory runs. Afterwards only
        /// GetPreviewImage reads it, to choose the Wood prefix.
        /// </summary>
        public FrameHostType Ft
        {
            get { return _ft; }
            set
            {
                _ft = value;
            }
        }
        public ConfigurationType Ct { get => ct; set => ct = value; }

        /// <summary>
        /// Every node property has a public setter so that SetTo can swap whole node objects
        /// between instances. After a swap, two TreeNodesInfoVM instances hold the same
        /// TreeNodeInfoVM, and a change made through either one is seen by both.
        /// </summary>
        public TreeNodeInfoVM CommonSettings { get => _commonSettings; set => _commonSettings = value; }
        public TreeNodeInfoVM WallFraming { get => _wallFraming; set => _wallFraming = value; }
        public TreeNodeInfoVM WindowFraming { get => _windowFraming; set => _windowFraming = value; }
        public TreeNodeInfoVM DoorFraming { get => _doorFraming; set => _doorFraming = value; }
        public TreeNodeInfoVM OpeningFraming { get => _openingFraming; set => _openingFraming = value; }
        public TreeNodeInfoVM LConnection { get => _lConnection; set => _lConnection = value; }
        public TreeNodeInfoVM TConnection { get => _tConnection; set => _tConnection = value; }
        public TreeNodeInfoVM FConnection { get => _fConnection; set => _fConnection = value; }
        public TreeNodeInfoVM VConnection { get => _vConnection; set => _vConnection = value; }
        public TreeNodeInfoVM Ridge { get => _ridge; set => _ridge = value; }
        public TreeNodeInfoVM Nogging { get => _nogging; set => _nogging = value; }
        public TreeNodeInfoVM Nogging2 { get => _nogging2; set => _nogging2 = value; }
        public TreeNodeInfoVM VerticalNogging { get => _verticalNogging; set => _verticalNogging = value; }
        public TreeNodeInfoVM CutOpenings { get => _cutOpenings; set => _cutOpenings = value; }
        public TreeNodeInfoVM HorAdditionalElements { get => _horAdditionalElements; set => _horAdditionalElements = value; }
        public TreeNodeInfoVM VertHolesElements { get => _vertHolesElements; set => _vertHolesElements = value; }
        public TreeNodeInfoVM DetailsOnStud { get => _detailsOnStud; set => _detailsOnStud = value; }
        public TreeNodeInfoVM DetailsOnHorElements { get => _detailsOnHorElements; set => _detailsOnHorElements = value; }
        public TreeNodeInfoVM VerAdditionalElements { get => _verAdditionalElements; set => _verAdditionalElements = value; }
        public TreeNodeInfoVM Brace { get => _brace; set => _brace = value; }
        /// <summary>
        /// Builds the tree for a host and a material. Chaining to this() first applies the host
        /// caption and the connection captions. For floor or roof hosts, all nodes are then
        /// replaced by a factory template, whose own construction also ran this(). The later steps
        /// adjust only the two nogging nodes, so for non-wall hosts the order of the three blocks
        /// decides which nogging values remain.
        /// </summary>
        public TreeNodesInfoVM(FrameHostType ft, Autodesk.Revit.DB.Structure.StructuralMaterialType mt = Autodesk.Revit.DB.Structure.StructuralMaterialType.Wood) : this()
        {
            // Stored first so that the wall case keeps the caller's host. The template copy below
            // overwrites this value for every other host.
            this.Ft = ft;
            // For any host other than WallFrame, a complete template is built and copied into this
            // instance with SetTo, which also overwrites Ft and Ct. RoofFrame takes GetRoofInfo,
            // and every other non-wall value takes GetFloorInfo. Ft then reads FloorFrame even if
            // a different non-wall value was passed, so the assignment above is kept as given only
            // for WallFrame.
            if (ft != FrameHostType.WallFrame)
            {
                if (ft == FrameHostType.RoofFrame) GetRoofInfo().SetTo(this);
                else GetFloorInfo().SetTo(this);
            }
            // Steel swaps both nogging nodes to the bridging icon, the "Nogging" tag and the
            // "Bridging" preview key. A wall host keeps all of these. For floor or roof hosts the
            // icon is overwritten just below, so only TAG and the unprefixed "Bridging" key
            // remain, replacing the prefixed keys the template gave.
            if (mt == Autodesk.Revit.DB.Structure.StructuralMaterialType.Steel)
            {
                _nogging.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\Bridging.png";
                _nogging.TAG = "Nogging";
                _nogging.PreviewResourceImage = "Bridging";
                _nogging2.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\Bridging.png";
                _nogging2.TAG = "Nogging";
                _nogging2.PreviewResourceImage = "Bridging";
            }
            // Runs after the steel block, so whatever the material, non-wall hosts end with
            // nogging icons from a folder named after the host. Example: ft = RoofFrame gives
            // addition "RoofFrame", then Tree\RoofFrame\Noging.png and
            // Tree\RoofFrame\ContinuousNoging.png. These match what GetRoofInfo set, so the step
            // changes the result only after the steel override.
            if (ft != FrameHostType.WallFrame)
            {
                // Reads the ft argument, not Ft. For a non-wall value other than FloorFrame or
                // RoofFrame, the folder therefore follows that value's name even though the floor
                // template was used.
                var addition = ft.ToString();
                _nogging.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\" + addition + "\\Noging.png";
                _nogging2.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\" + addition + "\\ContinuousNoging.png";
            }
        }
        /// <summary>
        /// Runs for every instance, after the field initializers. The Wall Framing caption is built
        /// from GLOBAL_STATE.GetFrameHostString(), a space and the localized framing word. When
        /// GLOBAL_STATE.IsRoof() is true, the roof-specific caption replaces it. Because this reads
        /// global state rather than an argument, a factory building a floor template still gets the
        /// host that GLOBAL_STATE reports.
        /// </summary>
        public TreeNodesInfoVM()
        {
            _wallFraming.DisplayName = GLOBAL_STATE.GetFrameHostString() + " " + Classes.Utils.FramingLocalizationUtils.GetString("globalCaptionFraming", ""); ;
            // The roof check comes after the composed caption, so under a roof state the composed
            // text is discarded and only the roof caption key is used.
            if (GLOBAL_STATE.IsRoof())
                _wallFraming.DisplayName = Classes.Utils.FramingLocalizationUtils.GetString("globalCaptionStudTopBottomPlateTreeNodeTextRoof","");
            LConnection.DisplayName = Classes.Utils.FramingLocalizationUtils.GetString("globalCaptionLConnection", "");
            TConnection.DisplayName = Classes.Utils.FramingLocalizationUtils.GetString("globalCaptionTConnection", "");
            VConnection.DisplayName = Classes.Utils.FramingLocalizationUtils.GetString("globalCaptionVConnectionTree", "");
            // These four lines overwrite the captions from the field initializers. L, T and V use
            // the same keys as before, but FConnection switches from
            // globalCaptionFreeEndConnection to globalCaptionFConnection, so the initializer's
            // free-end caption never reaches any instance.
            FConnection.DisplayName = Classes.Utils.FramingLocalizationUtils.GetString("globalCaptionFConnection", "");
        }
        #region BySets
        /// <summary>
        /// Floor template for wood framing. It starts from the parameterless constructor, so
        /// captions and generic images come from the field initializers and the global caption
        /// logic, and then every icon is pointed at the Tree\FloorFrame folder. Each call creates a
        /// new instance. That matters because the preview-key step below prepends to whatever key
        /// is stored and would double the prefix if run twice on one node set.
        /// </summary>
        public static TreeNodesInfoVM GetFloorInfo()
        {
            TreeNodesInfoVM TreeInfo =new TreeNodesInfoVM();
            TreeInfo.Ft = FrameHostType.FloorFrame;
            // Ct is fixed to Wood here. Together with Ft = FloorFrame, it makes GetPreviewImage
            // choose the "Floor" prefix.
            TreeInfo.Ct = ConfigurationType.Wood;
            TreeInfo.CommonSettings.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\FloorFrame\\Common_Settings.png";
            TreeInfo.WallFraming.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\FloorFrame\\Wall_Framing.png";
            TreeInfo.WindowFraming.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\FloorFrame\\Window_Framing.png";
            TreeInfo.DoorFraming.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\FloorFrame\\Door_Framing.png";
            TreeInfo.OpeningFraming.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\FloorFrame\\Opening_Framing.png";
            TreeInfo.LConnection.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\FloorFrame\\L_Connections.png";
            TreeInfo.TConnection.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\FloorFrame\\T_Connections.png";
            TreeInfo.FConnection.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\FloorFrame\\Free_End_Connection.png";
            TreeInfo.VConnection.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\FloorFrame\\V_Connections.png";
            TreeInfo.Ridge.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\FloorFrame\\Ridge.png";
            // Nogging2 and VerticalNogging share ContinuousNoging.png in the floor folder, while
            // Nogging gets Noging.png. DetailsOnStud and DetailsOnHorElements share the
            // DetailsOnHorizontal image.
            TreeInfo.Nogging.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\FloorFrame\\Noging.png";
            TreeInfo.Nogging2.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\FloorFrame\\ContinuousNoging.png";
            TreeInfo.VerticalNogging.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\FloorFrame\\ContinuousNoging.png";
            TreeInfo.Brace.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\FloorFrame\\Bracing.png";
            TreeInfo.HorAdditionalElements.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\FloorFrame\\AddHor.png";
            TreeInfo.VerAdditionalElements.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\FloorFrame\\AddVer.png";
            TreeInfo.CutOpenings.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\FloorFrame\\CutOpenings.png";
            TreeInfo.DetailsOnHorElements.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\FloorFrame\\DetailsOnHorizontal.png";
            TreeInfo.DetailsOnStud.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\FloorFrame\\DetailsOnHorizontal.png";
            TreeInfo.VertHolesElements.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\FloorFrame\\VerticalHoles.png";

            // CommonSettings gets an absolute preview key rather than a prefixed one, so it is not
            // in the prefix list below.
            TreeInfo.CommonSettings.PreviewResourceImage = "FloorWallFrame";
            // The detail and service-hole nodes switch to the floor caption keys.
            // VerAdditionalElements is assigned the same key its initializer already used.
            TreeInfo.VerAdditionalElements.DisplayName = Classes.Utils.FramingLocalizationUtils.GetString("globalCaptionAdditionalStud","");
            TreeInfo.DetailsOnStud.DisplayName = Classes.Utils.FramingLocalizationUtils.GetString("tabDetailsOnStudFloor","");
            TreeInfo.DetailsOnHorElements.DisplayName = Classes.Utils.FramingLocalizationUtils.GetString("tabDetailsOnHorizontalFloor","");
            TreeInfo.CutOpenings.DisplayName = Classes.Utils.FramingLocalizationUtils.GetString("tabHorizontalServiceHolesFloor","");
            TreeInfo.VertHolesElements.DisplayName = Classes.Utils.FramingLocalizationUtils.GetString("tabVerticalServiceHolesFloor", "");
            // For floors, the door node and the L, T and V connection nodes are hidden, and the
            // window and ridge nodes are shown. Nodes not named here keep the visibility they were
            // constructed with.
            TreeInfo.WindowFraming.IsVisible = true;
            TreeInfo.DoorFraming.IsVisible = false;
            TreeInfo.Ridge.IsVisible = true;
            TreeInfo.LConnection.IsVisible = false;
            TreeInfo.TConnection.IsVisible = false;
            TreeInfo.VConnection.IsVisible = false;
            // The ridge node takes the floor ridge caption in place of the initializer's
            // ridge-stud caption.
            TreeInfo.Ridge.DisplayName = Classes.Utils.FramingLocalizationUtils.GetString("globalCaptionRidgeStudFloor","");
            // Prefixing keeps each node's own key and puts the host name in front. For example, a
            // stored key "DoorFraming" becomes "FloorDoorFraming". Brace is assigned back
            // unprefixed, and CommonSettings, CutOpenings and the additional-element, hole and
            // detail nodes are not touched, so their keys stay unprefixed.
            string type = "Floor";
            TreeInfo.WallFraming.PreviewResourceImage = type + TreeInfo.WallFraming.PreviewResourceImage;
            TreeInfo.WindowFraming.PreviewResourceImage = type + TreeInfo.WindowFraming.PreviewResourceImage;
            TreeInfo.DoorFraming.PreviewResourceImage = type + TreeInfo.DoorFraming.PreviewResourceImage;
            TreeInfo.OpeningFraming.PreviewResourceImage = type + TreeInfo.OpeningFraming.PreviewResourceImage;
            TreeInfo.LConnection.PreviewResourceImage = type + TreeInfo.LConnection.PreviewResourceImage;
            TreeInfo.TConnection.PreviewResourceImage = type + TreeInfo.TConnection.PreviewResourceImage;
            TreeInfo.FConnection.PreviewResourceImage = type + TreeInfo.FConnection.PreviewResourceImage;
            TreeInfo.VConnection.PreviewResourceImage = type + TreeInfo.VConnection.PreviewResourceImage;
            TreeInfo.Ridge.PreviewResourceImage = type + TreeInfo.Ridge.PreviewResourceImage;
            TreeInfo.Nogging.PreviewResourceImage = type + TreeInfo.Nogging.PreviewResourceImage;
            TreeInfo.Nogging2.PreviewResourceImage = type + TreeInfo.Nogging2.PreviewResourceImage;
            TreeInfo.VerticalNogging.PreviewResourceImage = type + TreeInfo.VerticalNogging.PreviewResourceImage;
            TreeInfo.Brace.PreviewResourceImage =TreeInfo.Brace.PreviewResourceImage;
            return TreeInfo;
        }
        /// <summary>
        /// Roof counterpart of GetFloorInfo. It runs the same steps and sets the same visibility,
        /// but uses the Tree\RoofFrame image folder and a "Roof" prefix, so a key "X" becomes
        /// "RoofX". It reuses the floor caption keys for the detail, hole and ridge nodes, so roof
        /// and floor trees show the same text for those.
        /// </summary>
        public static TreeNodesInfoVM GetRoofInfo()
        {
            TreeNodesInfoVM TreeInfo = new TreeNodesInfoVM();
            TreeInfo.Ft = FrameHostType.RoofFrame;
            // Wood again, so GetPreviewImage with Ft = RoofFrame yields the "Roof" prefix.
            TreeInfo.Ct = ConfigurationType.Wood;
            TreeInfo.CommonSettings.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\RoofFrame\\Common_Settings.png";
            TreeInfo.WallFraming.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\RoofFrame\\Wall_Framing.png";
            TreeInfo.WindowFraming.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\RoofFrame\\Window_Framing.png";
            TreeInfo.DoorFraming.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\RoofFrame\\Door_Framing.png";
            TreeInfo.OpeningFraming.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\RoofFrame\\Opening_Framing.png";
            TreeInfo.LConnection.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\RoofFrame\\L_Connections.png";
            TreeInfo.TConnection.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\RoofFrame\\T_Connections.png";
            TreeInfo.FConnection.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\RoofFrame\\Free_End_Connection.png";
            TreeInfo.VConnection.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\RoofFrame\\V_Connections.png";
            TreeInfo.Ridge.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\RoofFrame\\Ridge.png";
            TreeInfo.Nogging.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\RoofFrame\\Noging.png";
            TreeInfo.Nogging2.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\RoofFrame\\ContinuousNoging.png";
            TreeInfo.VerticalNogging.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\RoofFrame\\ContinuousNoging.png";
            TreeInfo.Brace.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\RoofFrame\\Bracing.png";
            TreeInfo.HorAdditionalElements.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\RoofFrame\\AddHor.png";
            TreeInfo.VerAdditionalElements.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\RoofFrame\\AddVer.png";
            TreeInfo.CutOpenings.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\RoofFrame\\CutOpenings.png";
            TreeInfo.DetailsOnHorElements.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\RoofFrame\\DetailsOnHorizontal.png";
            TreeInfo.DetailsOnStud.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\RoofFrame\\DetailsOnHorizontal.png";
            TreeInfo.VertHolesElements.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\RoofFrame\\VerticalHoles.png";

            // The absolute key "RoofWallFrame" parallels "FloorWallFrame" in the floor template.
            TreeInfo.CommonSettings.PreviewResourceImage = "RoofWallFrame";
            TreeInfo.VerAdditionalElements.DisplayName = Classes.Utils.FramingLocalizationUtils.GetString("globalCaptionAdditionalStud","");
            TreeInfo.DetailsOnStud.DisplayName = Classes.Utils.FramingLocalizationUtils.GetString("tabDetailsOnStudFloor","");
            TreeInfo.DetailsOnHorElements.DisplayName = Classes.Utils.FramingLocalizationUtils.GetString("tabDetailsOnHorizontalFloor","");
            TreeInfo.CutOpenings.DisplayName = Classes.Utils.FramingLocalizationUtils.GetString("tabHorizontalServiceHolesFloor","");
            TreeInfo.VertHolesElements.DisplayName = Classes.Utils.FramingLocalizationUtils.GetString("tabVerticalServiceHolesFloor", "");


            // Visibility here is identical to the floor template, node for node.
            TreeInfo.WindowFraming.IsVisible = true;
            TreeInfo.DoorFraming.IsVisible = false;
            TreeInfo.Ridge.IsVisible = true;
            TreeInfo.LConnection.IsVisible = false;
            TreeInfo.TConnection.IsVisible = false;
            TreeInfo.VConnection.IsVisible = false;
            TreeInfo.Ridge.DisplayName = Classes.Utils.FramingLocalizationUtils.GetString("globalCaptionRidgeStudFloor","");
            // The same one-shot prefixing as in the floor template. It is applied once per fresh
            // instance, and Brace is again left unprefixed.
            string type = "Roof";
            TreeInfo.WallFraming.PreviewResourceImage = type + TreeInfo.WallFraming.PreviewResourceImage;
            TreeInfo.WindowFraming.PreviewResourceImage = type + TreeInfo.WindowFraming.PreviewResourceImage;
            TreeInfo.DoorFraming.PreviewResourceImage = type + TreeInfo.DoorFraming.PreviewResourceImage;
            TreeInfo.OpeningFraming.PreviewResourceImage = type + TreeInfo.OpeningFraming.PreviewResourceImage;
            TreeInfo.LConnection.PreviewResourceImage = type + TreeInfo.LConnection.PreviewResourceImage;
            TreeInfo.TConnection.PreviewResourceImage = type + TreeInfo.TConnection.PreviewResourceImage;
            TreeInfo.FConnection.PreviewResourceImage = type + TreeInfo.FConnection.PreviewResourceImage;
            TreeInfo.VConnection.PreviewResourceImage = type + TreeInfo.VConnection.PreviewResourceImage;
            TreeInfo.Ridge.PreviewResourceImage = type + TreeInfo.Ridge.PreviewResourceImage;
            TreeInfo.Nogging.PreviewResourceImage = type + TreeInfo.Nogging.PreviewResourceImage;
            TreeInfo.Nogging2.PreviewResourceImage = type + TreeInfo.Nogging2.PreviewResourceImage;
            TreeInfo.VerticalNogging.PreviewResourceImage = type + TreeInfo.VerticalNogging.PreviewResourceImage;
            TreeInfo.Brace.PreviewResourceImage = TreeInfo.Brace.PreviewResourceImage;
            return TreeInfo;
        }
        /// <summary>
        /// Log-wall template. It always starts from a WallFrame construction with the default Wood
        /// material, so no floor or roof template and no steel bridging apply, and the returned Ft
        /// is WallFrame whatever ft is passed. GetSidingInfo builds on this result, so changes here
        /// also flow into the siding, vertical-siding and batten trees.
        /// </summary>
        public static TreeNodesInfoVM GetLogInfo(FrameHostType ft)
        {
            TreeNodesInfoVM TreeInfo = new TreeNodesInfoVM(FrameHostType.WallFrame);
            // WoodLog makes GetPreviewImage use the "Log" prefix. GetSidingInfo later overwrites
            // this value on its own copy.
            TreeInfo.Ct = ConfigurationType.WoodLog;
            // Icons move to the Log folder. Preview keys are set to absolute values such as
            // "LogOpeningFrame" because the WallFrame base was never prefixed.
            TreeInfo.CommonSettings.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\Log\\Common_Settings.png";
            TreeInfo.CommonSettings.PreviewResourceImage = "LogWallFrame";
            TreeInfo.WallFraming.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\Log\\Wall_Framing.png";

            TreeInfo.WindowFraming.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\Log\\Window_Framing.png";
            TreeInfo.WindowFraming.PreviewResourceImage = "LogOpeningFrame";
            TreeInfo.DoorFraming.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\Log\\Door_Framing.png";
            TreeInfo.DoorFraming.PreviewResourceImage = "LogOpeningFrame";
            TreeInfo.OpeningFraming.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\Log\\Opening_Framing.png";
            TreeInfo.OpeningFraming.PreviewResourceImage = "LogOpeningFrame";
            TreeInfo.LConnection.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\Log\\L_Connections.png";
            TreeInfo.TConnection.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\Log\\T_Connections.png";
            TreeInfo.FConnection.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\Log\\Free_End_Connection.png";
            TreeInfo.VConnection.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\Log\\V_Connections.png";
            TreeInfo.Ridge.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\Log\\Ridge.png";
            // All three nogging nodes point at the same "LogOpeningFrame" preview key.
            // VerticalNogging is the only one of them that uses SecondaryNoging.png.
            TreeInfo.Nogging.PreviewResourceImage = "LogOpeningFrame";
            TreeInfo.Nogging.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\Log\\Noging.png";
            TreeInfo.Nogging2.PreviewResourceImage = "LogOpeningFrame";
            TreeInfo.Nogging2.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\Log\\Noging.png";
            TreeInfo.VerticalNogging.PreviewResourceImage = "LogOpeningFrame";
            TreeInfo.VerticalNogging.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\Log\\SecondaryNoging.png";
          
            // The Nogging caption is a fixed English literal, not a localized key.
            TreeInfo.Nogging.DisplayName = "Wood Log";
            TreeInfo.Brace.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\Log\\Bracing.png";
            // Log trees hide bracing, ridge, cut openings, stud details, vertical holes and
            // horizontal details. They show all four connection types and both additional-element
            // nodes.
            TreeInfo.Brace.IsVisible = false;
            TreeInfo.Ridge.IsVisible = false;
            TreeInfo.LConnection.IsVisible = true;
            TreeInfo.TConnection.IsVisible = true;
            TreeInfo.VConnection.IsVisible = true;
            TreeInfo.FConnection.IsVisible = true;
            TreeInfo.CutOpenings.IsVisible = false;
            TreeInfo.HorAdditionalElements.IsVisible = true;
            TreeInfo.DetailsOnStud.IsVisible = false;
            TreeInfo.VerAdditionalElements.IsVisible = true;
            TreeInfo.VertHolesElements.IsVisible = false;
            TreeInfo.DetailsOnHorElements.IsVisible = false;
            // This overrides the "LogOpeningFrame" key given to DoorFraming above, so DoorFraming
            // previews the bottom-plate-cut image.
            TreeInfo.DoorFraming.PreviewResourceImage = "LogWallFraming_Bottom_Plate_Cut";
            TreeInfo.LConnection.PreviewResourceImage = "LogOpeningFrame";
            TreeInfo.TConnection.PreviewResourceImage = "LogOpeningFrame";
            TreeInfo.FConnection.PreviewResourceImage = "LogOpeningFrame";
            TreeInfo.VConnection.PreviewResourceImage = "LogOpeningFrame";
            // This also overrides the earlier Log-folder icon. Nogging2 ends with the generic
            // Tree\Noging.png, while Nogging keeps Log\Noging.png.
            TreeInfo.Nogging2.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\Noging.png";
            return TreeInfo;
        }
        /// <summary>
        /// Nailer template, again built on a WallFrame/Wood construction, so the returned Ft is
        /// WallFrame whatever ft is passed. Unlike the other factories, Ct comes straight from the
        /// caller's cf. Apart from CommonSettings, preview keys stay as the field initializers gave
        /// them. Icons come from the Tree\Nail folder.
        /// </summary>
        public static TreeNodesInfoVM GetNailerInfo(FrameHostType ft,ConfigurationType cf)
        {
            TreeNodesInfoVM TreeInfo = new TreeNodesInfoVM(FrameHostType.WallFrame);
            TreeInfo.Ct = cf;
            TreeInfo.CommonSettings.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\Nail\\Common_Settings.png";
            TreeInfo.CommonSettings.PreviewResourceImage = "NailerWallFrame";
            TreeInfo.WallFraming.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\Nail\\Wall_Framing.png";
            
            TreeInfo.WindowFraming.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\Nail\\Window_Framing.png";
            TreeInfo.DoorFraming.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\Nail\\Door_Framing.png";
            TreeInfo.OpeningFraming.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\Nail\\Opening_Framing.png";
            TreeInfo.LConnection.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\Nail\\L_Connections.png";
            TreeInfo.TConnection.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\Nail\\T_Connections.png";
            TreeInfo.FConnection.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\Nail\\Free_End_Connection.png";
            TreeInfo.VConnection.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\Nail\\V_Connections.png";
            TreeInfo.Ridge.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\Nail\\Ridge.png";
            TreeInfo.Nogging.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\Nail\\Noging.png";
            // Both nogging nodes use the same Nail\Noging.png icon. VerticalNogging uses the
            // secondary image.
            TreeInfo.Nogging2.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\Nail\\Noging.png";
            TreeInfo.VerticalNogging.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\Nail\\SecondaryNoging.png";
            
            TreeInfo.Brace.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\Nail\\Bracing.png";
            
            TreeInfo.Brace.IsVisible = false;
          
            // Nogging visibility goes through IsHorizontalNoggingVisible, which depends only on
            // the concrete-tool rule: the node is hidden under the concrete tool unless
            // OPEN_ALL_TREE is set. Nogging2 is shown unconditionally.
            TreeInfo.Nogging.IsVisible = IsHorizontalNoggingVisible(TreeInfo.Ct);
   
            TreeInfo.Nogging2.IsVisible = true;
            // TConnection is set false here and true at the end of the method. The tree gets the
            // final value, true.
            TreeInfo.TConnection.IsVisible =false;
            TreeInfo.DetailsOnStud.IsVisible = false;
            TreeInfo.CutOpenings.IsVisible = false;
            TreeInfo.HorAdditionalElements.IsVisible = true;
            TreeInfo.VerAdditionalElements.IsVisible = true;
            TreeInfo.VertHolesElements.IsVisible = false;
            TreeInfo.DetailsOnHorElements.IsVisible = false;
            TreeInfo.TConnection.IsVisible = true;
            return TreeInfo;
        }
        /// <summary>
        /// Vertical-siding template built on GetSidingInfo, so for floor and roof hosts the
        /// flooring branch has already run and its icons and captions remain unless overwritten
        /// here. Only Ct, preview keys, two nogging icons and the CommonSettings icon change.
        /// Visibility is entirely inherited.
        /// </summary>
        public static TreeNodesInfoVM GetVerticalSidingInfo(FrameHostType ft)
        {
            TreeNodesInfoVM TreeInfo = GetSidingInfo(ft);
            // VerticalSiding gives GetPreviewImage the "VerticalSiding" prefix.
            TreeInfo.Ct = ConfigurationType.VerticalSiding;
            
            TreeInfo.CommonSettings.PreviewResourceImage = "VerticalSidingWallFrame";
            TreeInfo.OpeningFraming.PreviewResourceImage = "VerticalSidingOpeningFrame";
            TreeInfo.FConnection.PreviewResourceImage = "VerticalSidingOpeningFrame";
            TreeInfo.LConnection.PreviewResourceImage = "VerticalSidingOpeningFrame";
            TreeInfo.TConnection.PreviewResourceImage = "VerticalSidingOpeningFrame";
            // Door previews use the bottom-plate-cut key with the vertical-siding prefix, while
            // the opening and the F, L and T connections share one opening key. VConnection keeps
            // the key it inherited.
            TreeInfo.DoorFraming.PreviewResourceImage = "VerticalSidingWallFraming_Bottom_Plate_Cut";


            // Nogging2 gets the generic Tree icon, and both nogging nodes get the log preview key,
            // for every host. For floor and roof hosts this replaces the flooring images and keys
            // that GetSidingInfo chose.
            TreeInfo.Nogging2.ResourceImage = @"pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\Forms\Resources\Images\Tree\Noging.png";
            TreeInfo.Nogging.PreviewResourceImage = "LogOpeningFrame";
            TreeInfo.Nogging2.PreviewResourceImage = "LogOpeningFrame";
            // Of the two VerticalNogging icon assignments, the second one is kept. The node ends
            // with VerticalSiding\VerticalNoging.png, the same file CommonSettings then gets.
            TreeInfo.VerticalNogging.ResourceImage = @"pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\Forms\Resources\Images\Tree\VerticalSiding\Noging.png";
           
            TreeInfo.VerticalNogging.ResourceImage = @"pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\Forms\Resources\Images\Tree\VerticalSiding\VerticalNoging.png";
            TreeInfo.CommonSettings.ResourceImage = @"pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\Forms\Resources\Images\Tree\VerticalSiding\VerticalNoging.png"; ;

            return TreeInfo;
        }
        /// <summary>
        /// Siding template built on GetLogInfo. The host decides the branch: floor and roof get
        /// flooring icons from a "&lt;host&gt;_Flooring" folder and flooring captions, while a wall
        /// host keeps the log icons and gets siding preview keys. A shared tail then sets
        /// visibility that applies to every host. GetVerticalSidingInfo and GetBattenInfo both
        /// start from this result.
        /// </summary>
        public static TreeNodesInfoVM GetSidingInfo(FrameHostType ft)
        {
            TreeNodesInfoVM TreeInfo = GetLogInfo(ft);
            TreeInfo.Ct = ConfigurationType.Siding;
            TreeInfo.CommonSettings.PreviewResourceImage = "SidingWallFrame";
            // Unlike most lookups in this class, this call passes a non-empty second argument,
            // "Horizontal Siding".
            TreeInfo.Nogging.DisplayName =Classes.Utils.FramingLocalizationUtils.GetString("enumFrameLayerTypeSiding","Horizontal Siding");
            TreeInfo.VerticalNogging.DisplayName = Classes.Utils.FramingLocalizationUtils.GetString("globalCaptionVerticalSiding","");
            // Example: ft = RoofFrame gives type "Roof" and paths under Tree\Roof_Flooring. Every
            // other non-wall value, including FloorFrame, uses Tree\Floor_Flooring.
            if (ft != FrameHostType.WallFrame)
            {
                string type = "Floor";
                if (ft == FrameHostType.RoofFrame)
                    type = "Roof";
                TreeInfo.CommonSettings.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\" + type + "_Flooring\\Common_Settings.png";
                // The flooring preview key is assigned here and again further down in this branch,
                // so both assignments give the same result.
                TreeInfo.CommonSettings.PreviewResourceImage = "FlooringWallFrame";
                TreeInfo.WallFraming.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\"+type+"_Flooring\\Wall_Framing.png";
            
                TreeInfo.WindowFraming.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\" + type + "_Flooring\\Window_Framing.png";
                TreeInfo.WindowFraming.PreviewResourceImage = "LogOpeningFrame";
                TreeInfo.DoorFraming.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\" + type + "_Flooring\\Door_Framing.png";
                TreeInfo.DoorFraming.PreviewResourceImage = "LogOpeningFrame";
                TreeInfo.OpeningFraming.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\" + type + "_Flooring\\Opening_Framing.png";
                TreeInfo.OpeningFraming.PreviewResourceImage = "LogOpeningFrame";
                TreeInfo.LConnection.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\" + type + "_Flooring\\L_Connections.png";
                TreeInfo.TConnection.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\" + type + "_Flooring\\T_Connections.png";
                TreeInfo.FConnection.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\" + type + "_Flooring\\Free_End_Connection.png";
                TreeInfo.VConnection.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\" + type + "_Flooring\\V_Connections.png";
                TreeInfo.Ridge.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\" + type + "_Flooring\\Ridge.png";
                TreeInfo.Nogging.PreviewResourceImage = "LogOpeningFrame";
                // Both horizontal nogging nodes reuse the Common_Settings image of the flooring
                // folder. VerticalNogging gets FLFlooring.png.
                TreeInfo.Nogging.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\" + type + "_Flooring\\Common_Settings.png";
                TreeInfo.Nogging2.PreviewResourceImage = "LogOpeningFrame";
                TreeInfo.Nogging2.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\" + type + "_Flooring\\Common_Settings.png";
                TreeInfo.VerticalNogging.PreviewResourceImage = "LogOpeningFrame";
                TreeInfo.VerticalNogging.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\" + type + "_Flooring\\FLFlooring.png";
                
                // Nogging2's caption is the English literal "Flooring", not a localized key.
                TreeInfo.Nogging2.DisplayName = "Flooring";
                TreeInfo.Brace.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\" + type + "_Flooring\\Bracing.png";
                
                TreeInfo.CommonSettings.PreviewResourceImage = "FlooringWallFrame";
                // For floor and roof siding, Nogging2 and VerticalNogging are shown, which
                // reverses the log defaults. The L, T and V connections and bracing are hidden
                // here.
                TreeInfo.WallFraming.IsVisible = true;
                TreeInfo.WindowFraming.IsVisible = true;
                TreeInfo.DoorFraming.IsVisible = false;
                TreeInfo.LConnection.IsVisible = false;
                TreeInfo.FConnection.IsVisible = true;
                // The same call is made again after the branch, so the tail decides the ridge
                // visibility.
                TreeInfo.Ridge.IsVisible = IsRidgeVisible(TreeInfo.Ct);
                TreeInfo.VConnection.IsVisible = false;
                TreeInfo.TConnection.IsVisible = false;
                TreeInfo.Nogging2.IsVisible = true;
                TreeInfo.Brace.IsVisible = false;
                TreeInfo.VerticalNogging.IsVisible = true;
               
                // Horizontal nogging follows the concrete-tool rule. The transverse and
                // longitudinal flooring captions replace the siding captions assigned before the
                // branch.
                TreeInfo.Nogging.IsVisible = IsHorizontalNoggingVisible(TreeInfo.Ct);
                TreeInfo.VerticalNogging.DisplayName =Classes.Utils.FramingLocalizationUtils.GetString("glocalCaptionLongitudinalFlooring","");
                TreeInfo.Nogging.DisplayName = Classes.Utils.FramingLocalizationUtils.GetString("glocalCaptionTransverseFlooring","");
                // These three icons come from the "<host>Frame" folder, for example FloorFrame,
                // which is the folder GetFloorInfo uses, not the flooring folder.
                TreeInfo.VerAdditionalElements.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\" + type + "Frame\\AddVer.png";
                TreeInfo.HorAdditionalElements.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\" + type + "Frame\\AddHor.png";
                TreeInfo.CutOpenings.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\" + type + "Frame\\CutOpenings.png";

            }
            else
            {
                // Wall branch: VerticalNogging first gets VerticalSiding\Noging.png and then, a
                // few lines down, VerticalSiding\VerticalNoging.png, which is the value kept.
                // Nogging2's preview key becomes "NoggingNotAlternating" with no prefix.
                TreeInfo.VerticalNogging.PreviewResourceImage = "VerticalSidingOpeningFrame";
                TreeInfo.VerticalNogging.ResourceImage = @"pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\Forms\Resources\Images\Tree\VerticalSiding\Noging.png";
                TreeInfo.Nogging2.PreviewResourceImage = "NoggingNotAlternating";
                TreeInfo.Nogging2.ResourceImage = @"pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\Forms\Resources\Images\Tree\Noging.png";

                TreeInfo.VerticalNogging.ResourceImage = @"pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\Forms\Resources\Images\Tree\VerticalSiding\VerticalNoging.png";
                // These re-set the same door and connection keys GetLogInfo already gave, so a
                // wall siding tree previews exactly like a log tree for these nodes.
                TreeInfo.DoorFraming.PreviewResourceImage = "LogWallFraming_Bottom_Plate_Cut";
                TreeInfo.LConnection.PreviewResourceImage = "LogOpeningFrame";
                TreeInfo.TConnection.PreviewResourceImage = "LogOpeningFrame";
                TreeInfo.FConnection.PreviewResourceImage = "LogOpeningFrame";
                TreeInfo.VConnection.PreviewResourceImage = "LogOpeningFrame";

                // L, F and T stay visible for wall siding. VConnection keeps the visible state
                // from the log template.
                TreeInfo.LConnection.IsVisible = true;
                TreeInfo.FConnection.IsVisible = true;
                TreeInfo.Ridge.IsVisible = IsRidgeVisible(TreeInfo.Ct);
                TreeInfo.TConnection.IsVisible = true;
            }
         
            // Shared tail for every host. Cut openings and both additional-element nodes are
            // shown, the detail and hole nodes are hidden, and Ridge and Brace are tied to the
            // concrete-tool rule. Because it runs last, it overrides the CutOpenings = false
            // inherited from GetLogInfo and the Brace = false set in the flooring branch.
            TreeInfo.CutOpenings.IsVisible = true;
            TreeInfo.Ridge.IsVisible = IsRidgeVisible(TreeInfo.Ct);
            TreeInfo.HorAdditionalElements.IsVisible = true;
            TreeInfo.VerAdditionalElements.IsVisible = true;
            TreeInfo.Brace.IsVisible = IsBraceVisible(TreeInfo.Ct);
            TreeInfo.DetailsOnStud.IsVisible = false;
            TreeInfo.VertHolesElements.IsVisible = false;
            TreeInfo.DetailsOnHorElements.IsVisible = false;
            return TreeInfo;
        }
        /// <summary>
        /// All three helpers return IsConcreteVisible() whatever ct is passed, so the ridge, brace
        /// and horizontal nogging nodes are shown or hidden together under the same global state.
        /// </summary>
        private static bool IsRidgeVisible(ConfigurationType ct)
        {
            return IsConcreteVisible();
        }
        private static bool IsBraceVisible(ConfigurationType ct)
        {
            return IsConcreteVisible();
        }
        private static bool IsHorizontalNoggingVisible(ConfigurationType ct)
        {
           return IsConcreteVisible();
        }

        /// <summary>
        /// Returns true unless the concrete tool is active, and OPEN_ALL_TREE overrides that. The
        /// cases are: not concrete gives true; concrete with OPEN_ALL_TREE gives true; concrete
        /// without it gives false. The global state is read on each call, so templates built at
        /// different times can differ.
        /// </summary>
        public static bool IsConcreteVisible()
        {
            return (!GLOBAL_STATE.IsConcreteTool()|| GLOBAL_SETTINGS.OPEN_ALL_TREE);
        }
        /// <summary>
        /// Batten template built on GetSidingInfo, so it inherits siding visibility, including the
        /// flooring branch for floor and roof hosts. It sets Ct to Batting, points most preview
        /// keys at "BattenOpeningFrame" and then branches on the host again for icons and captions.
        /// VerticalNogging's caption is reset at the end for every host.
        /// </summary>
        public static TreeNodesInfoVM GetBattenInfo(FrameHostType ft)
        {
            TreeNodesInfoVM TreeInfo = GetSidingInfo(ft);
            // Batting gives GetPreviewImage the "Batten" prefix.
            TreeInfo.Ct = ConfigurationType.Batting;
            TreeInfo.CommonSettings.PreviewResourceImage = "SidingWallFrame";
            TreeInfo.Nogging.DisplayName = "Horizontal Siding";
          
            // These absolute keys replace every opening, nogging and connection key inherited from
            // the siding and log templates, whatever the host.
            TreeInfo.WindowFraming.PreviewResourceImage = "BattenOpeningFrame";
            TreeInfo.DoorFraming.PreviewResourceImage = "BattenOpeningFrame";
            TreeInfo.OpeningFraming.PreviewResourceImage = "BattenOpeningFrame";
            TreeInfo.Nogging.PreviewResourceImage = "BattenOpeningFrame";
            TreeInfo.Nogging2.PreviewResourceImage = "BattenOpeningFrame";
            TreeInfo.VerticalNogging.PreviewResourceImage = "BattenOpeningFrame";
            TreeInfo.LConnection.PreviewResourceImage = "BattenOpeningFrame";
            TreeInfo.TConnection.PreviewResourceImage = "BattenOpeningFrame";
            TreeInfo.FConnection.PreviewResourceImage = "BattenOpeningFrame";
            TreeInfo.VConnection.PreviewResourceImage = "BattenOpeningFrame";
            // Floor and roof use the "<host>_Batten" folder, except VerticalNogging, which takes
            // ContinuousNoging.png from the "<host>Frame" folder. The L, T and F connection
            // previews then become "BattenFreeEnd", replacing the batten key set above.
            if (ft != FrameHostType.WallFrame)
            {
                string type = "Floor";
                if (ft == FrameHostType.RoofFrame)
                    type = "Roof";
                TreeInfo.CommonSettings.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\"+type+"_Batten\\Common_Settings.png";
                TreeInfo.WallFraming.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\" + type + "_Batten\\Wall_Framing.png";
            
                TreeInfo.WindowFraming.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\" + type + "_Batten\\Window_Framing.png";
                TreeInfo.DoorFraming.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\" + type + "_Batten\\Door_Framing.png";
                TreeInfo.OpeningFraming.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\" + type + "_Batten\\Opening_Framing.png";
                TreeInfo.LConnection.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\" + type + "_Batten\\L_Connections.png";
                TreeInfo.TConnection.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\" + type + "_Batten\\T_Connections.png";
                TreeInfo.FConnection.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\" + type + "_Batten\\Free_End_Connection.png";
                TreeInfo.VConnection.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\" + type + "_Batten\\V_Connections.png";
                TreeInfo.Ridge.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\" + type + "_Batten\\Ridge.png";
                TreeInfo.Nogging.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\" + type + "_Batten\\Noging.png";
                TreeInfo.Nogging2.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\" + type + "_Batten\\Noging.png";
                TreeInfo.VerticalNogging.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\"+type+"Frame\\ContinuousNoging.png";
              
                TreeInfo.Brace.ResourceImage = "pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\Tree\\" + type + "_Batten\\Bracing.png";
                            
                TreeInfo.CommonSettings.PreviewResourceImage = "BattenWallFrame";
                // The literal "Batten" caption replaces the siding or flooring caption for floor
                // and roof hosts.
                TreeInfo.Nogging.DisplayName = "Batten";
                TreeInfo.LConnection.PreviewResourceImage = "BattenFreeEnd";
                TreeInfo.TConnection.PreviewResourceImage = "BattenFreeEnd";
                TreeInfo.FConnection.PreviewResourceImage = "BattenFreeEnd";
                TreeInfo.WallFraming.IsVisible = true;
            
                // Nogging2 is hidden for floor and roof battens, which reverses the visible state
                // set by GetSidingInfo's flooring branch. FConnection and VerticalNogging stay
                // shown.
                TreeInfo.LConnection.IsVisible = false;
                TreeInfo.FConnection.IsVisible = true;
                TreeInfo.Ridge.IsVisible = IsRidgeVisible(TreeInfo.Ct);
                TreeInfo.TConnection.IsVisible = false;
                TreeInfo.Nogging2.IsVisible = false;
                TreeInfo.VerticalNogging.IsVisible = true;
            }
            else
            {
                // Wall battens: both nogging nodes are captioned as horizontal nailers. Nogging
                // receives two icons in a row and keeps the HorizontalNailer one, which
                // CommonSettings shares. Nogging2 keeps the generic Tree icon.
                TreeInfo.VerticalNogging.ResourceImage = @"pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\Forms\Resources\Images\Tree\Log\SecondaryNoging.png";
                TreeInfo.Nogging.DisplayName =Classes.Utils.FramingLocalizationUtils.GetString("globalCaptionHorizontalNailer", "");
                TreeInfo.Nogging2.DisplayName = Classes.Utils.FramingLocalizationUtils.GetString("globalCaptionHorizontalNailer2", "");
                TreeInfo.Nogging.ResourceImage = @"pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\Forms\Resources\Images\Tree\Noging.png";
                TreeInfo.Nogging.ResourceImage= @"pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\Forms\Resources\Images\Tree\HorizontalNailer\Noging.png";
                TreeInfo.CommonSettings.ResourceImage = @"pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\Forms\Resources\Images\Tree\HorizontalNailer\Noging.png"; ;
                TreeInfo.Nogging2.ResourceImage = @"pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\Forms\Resources\Images\Tree\Noging.png";
                // The nailer preview key replaces the "SidingWallFrame" key set at the top of this
                // method.
                TreeInfo.CommonSettings.PreviewResourceImage = "HorizontalNailerWallFrame";
                TreeInfo.LConnection.IsVisible = true;
                TreeInfo.FConnection.IsVisible = true;
                TreeInfo.Ridge.IsVisible = IsRidgeVisible(TreeInfo.Ct);
            }
          
            // Runs for every host, so the localized vertical-nogging caption replaces both the
            // flooring and siding captions.
            TreeInfo.VerticalNogging.DisplayName = Classes.Utils.FramingLocalizationUtils.GetString("globalCaptionVerticalNoggingTree","");
            return TreeInfo;
        }
        #endregion
        /// <summary>
        /// Copies this instance's Ft, Ct and every node reference onto TreeInfo. Nothing is cloned,
        /// so afterwards both instances share the same TreeNodeInfoVM objects. The (ft, mt)
        /// constructor uses this to adopt a template and then edits the nogging nodes that the
        /// discarded template also references. A null target leaves everything unchanged.
        /// </summary>
        public void SetTo(TreeNodesInfoVM TreeInfo)
        {
            if(TreeInfo!=null)
            {
                TreeInfo.Ct = this.Ct;
                TreeInfo.Ft = this.Ft;
                TreeInfo.CommonSettings = this.CommonSettings;
                TreeInfo.WallFraming = this.WallFraming;
                TreeInfo.WindowFraming = this.WindowFraming;
                TreeInfo.DoorFraming = this.DoorFraming;
                TreeInfo.OpeningFraming = this.OpeningFraming;
                TreeInfo.LConnection = this.LConnection;
                TreeInfo.TConnection = this.TConnection;
                TreeInfo.FConnection =this.FConnection;
                TreeInfo.VConnection = this.VConnection;
                TreeInfo.Ridge = this.Ridge;
                TreeInfo.Nogging = this.Nogging;
                TreeInfo.Nogging2 = this.Nogging2;
                TreeInfo.VerticalNogging = this.VerticalNogging;
                TreeInfo.Brace = this.Brace;
                TreeInfo.CutOpenings = this.CutOpenings;
                TreeInfo.HorAdditionalElements = this.HorAdditionalElements;
                TreeInfo.VerAdditionalElements = this.VerAdditionalElements;
                TreeInfo.VertHolesElements = this.VertHolesElements;
                TreeInfo.DetailsOnHorElements = this.DetailsOnHorElements;
                TreeInfo.DetailsOnStud = this.DetailsOnStud;
            }
           
        }
        /// <summary>
        /// Pushes each node's caption, icon and visibility onto the live tab whose TAG matches a
        /// fixed string. A tag with no match gives null from FirstOrDefault, which the per-node
        /// SetTo ignores, and with duplicate tags only the first tab is updated. Each lookup has
        /// its own try, so an exception for one tag, including FirstOrDefault's exception for a
        /// null collection, does not stop the others.
        /// </summary>
        internal void SetTo(ObservableCollectionEx<NameIRuleParameterProviderExtended> TreeTabs)
        {
            try {
                try {
                    SetTo(TreeTabs.FirstOrDefault(x => x.TAG == "CommonSettings"), this.CommonSettings);
                } catch { }
                try {
                    SetTo(TreeTabs.FirstOrDefault(x => x.TAG == "WallFraming"), this.WallFraming);
                } catch { }
                try {
                    SetTo(TreeTabs.FirstOrDefault(x => x.TAG == "WindowFraming"), this.WindowFraming);
                } catch { }
                try {
                    SetTo(TreeTabs.FirstOrDefault(x => x.TAG == "DoorFraming"), this.DoorFraming);
                } catch { }
                try {
                    SetTo(TreeTabs.FirstOrDefault(x => x.TAG == "OpeningFraming"), this.OpeningFraming);
                } catch { }
                try {
                    SetTo(TreeTabs.FirstOrDefault(x => x.TAG == "LConnection"), this.LConnection);
                } catch { }
                try {
                    SetTo(TreeTabs.FirstOrDefault(x => x.TAG == "TConnection"), this.TConnection);
                } catch { }
                try {
                    SetTo(TreeTabs.FirstOrDefault(x => x.TAG == "FConnection"), this.FConnection);
                } catch { }
                try {
                    SetTo(TreeTabs.FirstOrDefault(x => x.TAG == "VConnection"), this.VConnection);
                } catch { }
                try {
                    SetTo(TreeTabs.FirstOrDefault(x => x.TAG == "Ridge"), this.Ridge);
                } catch { }
                try {
                    SetTo(TreeTabs.FirstOrDefault(x => x.TAG == "Nogging"), this.Nogging);
                } catch { }
                try {
                    SetTo(TreeTabs.FirstOrDefault(x => x.TAG == "Nogging2"), this.Nogging2);
                } catch { }
                try {
                    SetTo(TreeTabs.FirstOrDefault(x => x.TAG == "VerticalNogging"), this.VerticalNogging);
                } catch { }
                try {
                    // "Bridging" and "Bridging2" tabs receive the same Nogging and Nogging2 nodes
                    // as the "Nogging" and "Nogging2" tabs, so either tag pair gets identical text
                    // and icons.
                    SetTo(TreeTabs.FirstOrDefault(x => x.TAG == "Bridging"), this.Nogging);
                } catch { }
                try {
                    SetTo(TreeTabs.FirstOrDefault(x => x.TAG == "Bridging2"), this.Nogging2);
                } catch { }
                try {
                    SetTo(TreeTabs.FirstOrDefault(x => x.TAG == "CutOpenings"), this.CutOpenings);
                } catch { }
                try {
                    SetTo(TreeTabs.FirstOrDefault(x => x.TAG == "Brace"), this.Brace);
                } catch { }
                try {
                    SetTo(TreeTabs.FirstOrDefault(x => x.TAG == "HorAdditionalElements"), this.HorAdditionalElements);
                } catch { }
                try {
                    SetTo(TreeTabs.FirstOrDefault(x => x.TAG == "VerAdditionalElements"), this.VerAdditionalElements);
                } catch { }
                try {
                    // The live tag matched for the vertical-holes node is "VerHoleElements". A tab
                    // tagged with the property name is not updated.
                    SetTo(TreeTabs.FirstOrDefault(x => x.TAG == "VerHoleElements"), this.VertHolesElements);
                } catch { }
                try {
                    SetTo(TreeTabs.FirstOrDefault(x => x.TAG == "DetailsOnHorElements"), this.DetailsOnHorElements);
                } catch { }
                try {
                    SetTo(TreeTabs.FirstOrDefault(x => x.TAG == "DetailsOnStud"), this.DetailsOnStud);
                } catch { }
            }catch { }
        }
        /// <summary>
        /// Copies the caption and icon from nodeInfo to one live tab. Visibility is copied only
        /// when OPEN_ALL_TREE is off, so with it on each tab keeps the visibility it already had. A
        /// null realNode does nothing. An exception, for example from a null nodeInfo, is
        /// swallowed, and any fields already assigned stay assigned.
        /// </summary>
        private void SetTo(NameIRuleParameterProviderExtended realNode, TreeNodeInfoVM nodeInfo)
        {
           try {
                if (realNode != null)
                {
                    realNode.Name = nodeInfo.DisplayName;
                    realNode.ImageResourceName = nodeInfo.ResourceImage;
                    if (!GLOBAL_SETTINGS.OPEN_ALL_TREE)
                    {
                        realNode.IsVisible = nodeInfo.IsVisible;
                    }
                }
            }catch { }
        }
        /// <summary>
        /// Returns the preview-image key for a tag and stud type. A prefix is chosen from Ct, and
        /// from Ft when Ct is Wood, and then tag and studType choose the suffix. Configurations
        /// without a case in the first switch get an empty prefix.
        /// </summary>
        public string GetPreviewImage(string tag,RalteZo.Revit.FramingExtensions4D.Classes.Mark.StudType studType)
        {
            string head = "";
            // Siding shares the "Log" prefix with WoodLog. For Wood the two checks run in order:
            // WallFrame leaves the prefix empty, RoofFrame first gets "Floor" and then "Roof", and
            // any other host gets "Floor".
            switch (Ct)
            {
                case ConfigurationType.VerticalSiding:
                    head = "VerticalSiding";
                    break;
                case ConfigurationType.WoodLog:
                case ConfigurationType.Siding:
                    head = "Log";
                    break;
                case ConfigurationType.Batting:
                    head = "Batten";
                    break;
                case ConfigurationType.Wood:
                    if (Ft != FrameHostType.WallFrame)
                        head = "Floor";
                    if (Ft == FrameHostType.RoofFrame)
                        head = "Roof";
                    break;
            }
           
            try
            {
                switch (tag)
                {
                    // Example: Ct = Wood, Ft = RoofFrame, tag "WindowFraming" and HeaderStud give
                    // "RoofWindowFraming_Header". Stud types without a case return the
                    // WindowFraming node's stored key, which is not built from head.
                    case "OpeningFraming":
                    case "WindowFraming":
                        switch (studType)
                        {
                            case RalteZo.Revit.FramingExtensions4D.Classes.Mark.StudType.HeaderStud:
                            case RalteZo.Revit.FramingExtensions4D.Classes.Mark.StudType.TopSupportHeaderStud:
                                return head + "WindowFraming_Header";
                            case RalteZo.Revit.FramingExtensions4D.Classes.Mark.StudType.KingStud:
                                return head + "WindowFraming_King_Studs";
                            case RalteZo.Revit.FramingExtensions4D.Classes.Mark.StudType.SillStud:
                                return head + "WindowFraming_Sill";
                            case RalteZo.Revit.FramingExtensions4D.Classes.Mark.StudType.TrimmerStud:
                                return head + "WindowFraming_Trimmer_Studs";
                            case RalteZo.Revit.FramingExtensions4D.Classes.Mark.StudType.TopTrimmerStud:
                                return head + "WindowFraming_Top_Trimmer_Studs";
                            case RalteZo.Revit.FramingExtensions4D.Classes.Mark.StudType.BottomCripleStud:
                                return head + "WindowFraming_Bottom_Cripple_Studs";
                            case RalteZo.Revit.FramingExtensions4D.Classes.Mark.StudType.TopCrippleStud:
                                return head + "WindowFraming_Top_Cripple_Studs";
                            case RalteZo.Revit.FramingExtensions4D.Classes.Mark.StudType.BottomTrimmerStud:
                                return head + "WindowFraming_Bottom_Trimmer_Studs";
                            default:
                                return WindowFraming.PreviewResourceImage;
                        }
                    // Door sill studs return the window sill key, head + "WindowFraming_Sill".
                    // Bottom cripple, bottom trimmer and stud types without a case return the
                    // DoorFraming node's stored key.
                    case "DoorFraming":
                        switch (studType)
                        {
                            case RalteZo.Revit.FramingExtensions4D.Classes.Mark.StudType.HeaderStud:
                            case RalteZo.Revit.FramingExtensions4D.Classes.Mark.StudType.TopSupportHeaderStud:
                                return head + "DoorFraming_Header";
                            case RalteZo.Revit.FramingExtensions4D.Classes.Mark.StudType.KingStud:
                                return head + "DoorFraming_King_Studs";
                            case RalteZo.Revit.FramingExtensions4D.Classes.Mark.StudType.SillStud:
                                return head + "WindowFraming_Sill";
                            case RalteZo.Revit.FramingExtensions4D.Classes.Mark.StudType.TrimmerStud:
                                return head + "DoorFraming_Trimmer_Studs";
                            case RalteZo.Revit.FramingExtensions4D.Classes.Mark.StudType.TopTrimmerStud:
                                return head + "DoorFraming_Top_Trimmer_Studs";
                            case RalteZo.Revit.FramingExtensions4D.Classes.Mark.StudType.TopCrippleStud:
                                return head + "DoorFraming_Top_Cripple_Studs";
                            case RalteZo.Revit.FramingExtensions4D.Classes.Mark.StudType.BottomTrimmerStud:
                            case RalteZo.Revit.FramingExtensions4D.Classes.Mark.StudType.BottomCripleStud:
                            default:
                                return DoorFraming.PreviewResourceImage;
                        }
                    // Every other tag, including the two plate-cut tags, lands here, and the tag
                    // matters only for bottom plates and nogging studs. Example: Ct = Batting, tag
                    // "Bottom_Plate_Cut" and BottomStud give "BattenWallFraming_Bottom_Plate_Cut".
                    // With NoggingStud, the tag itself is appended to head.
                    case "Bottom_Plate_Cut":
                    case "Bottom_Plate__Not_Cut":                       
                    default:
                       switch (studType)
                        {
                            case RalteZo.Revit.FramingExtensions4D.Classes.Mark.StudType.TopStud:
                                return head + "WallFraming_Top_Plate";
                            case RalteZo.Revit.FramingExtensions4D.Classes.Mark.StudType.BottomStud:
                                switch(tag)
                                {
                                    case "Bottom_Plate_Cut":
                                        return head + "WallFraming_Bottom_Plate_Cut";
                                    case "Bottom_Plate__Not_Cut":
                                        return head + "WallFraming_Bottom_Plate__Not_Cut";
                                    default:
                                        return head + "WallFraming_Bottom_Plate";
                                }    
                            case RalteZo.Revit.FramingExtensions4D.Classes.Mark.StudType.NoggingStud:
                                return head + tag;
                            case RalteZo.Revit.FramingExtensions4D.Classes.Mark.StudType.VerticalStud:
                                return head + "WallFraming_Vertical_Stud";
                            // WallEndFEnd and any unlisted stud type share the opening-frame key,
                            // so a tag outside the cases above still gets a prefixed key.
                            case RalteZo.Revit.FramingExtensions4D.Classes.Mark.StudType.WallEndFEnd:
                            default:
                                return head + "OpeningFrame";
                        }
                }
                
                
            }
            catch { }
            // Reached only when the switch throws, because every branch above returns a value.
            return OpeningFraming.PreviewResourceImage;
        }
        /// <summary>
        /// Renames the sub-tabs of every live tree tab. Tabs with the five tags listed below are
        /// left as they are. Inside the other tabs, sub-providers tagged "CustomDisplayName" are
        /// skipped entirely, while three other tags keep their name but are still searched for
        /// nested providers. Failures are swallowed per tab, so one bad tab does not stop the rest.
        /// </summary>
        public void SetTabNames(ObservableCollectionEx<NameIRuleParameterProviderExtended> treeTabs, Autodesk.Revit.DB.Structure.StructuralMaterialType mt)
        {
            try
            {
                if (treeTabs != null)
                {
                    foreach (var item in treeTabs)
                    {
                        try
                        {
                            if (item?.RuleParamProvider != null && item.TAG != "DetailsOnHorElements"
                                && item.TAG != "VerHoleElements"
                                && item.TAG != "DetailsOnStud"
                                && item.TAG != "AdditionalDetails"
                                && item.TAG != "HorAdditionalElements")
                            {
                                foreach (var subProvider in item.RuleParamProvider)
                                {
                                    if (subProvider.TAG != "CustomDisplayName")
                                    {
                                        if (subProvider.TAG != "CustomHeaderSill"
                                            && subProvider.TAG != "JoinedOpeningBottomTrimmer"
                                            && subProvider.TAG != "JoinedTrimmerCustomType")
                                        {
                                            string tabname = GetTabName(Ct, subProvider.TAG, subProvider.GroupName, subProvider.StudsType, mt);
                                            // NoggingInfoVM items get
                                            // GetRomanNumberFromIndexSkipFirst(Index) appended and
                                            // NoggingBlockVm items get GetIndexString() appended.
                                            // Every other provider takes the plain tab name.
                                            if (subProvider is Classes.DataClasses.DefaultConfig.ViewModel.NoggingInfoVM noggingInfo)
                                                subProvider.DisplayName = tabname +
                                                    Classes.DataClasses.DefaultConfig.ViewModel.NoggingInfoVM.GetRomanNumberFromIndexSkipFirst(noggingInfo.Index);
                                            else if (subProvider is Classes.DataClasses.DefaultConfig.ViewModel.Noggings.NoggingBlockVm blockItem)
                                                subProvider.DisplayName = tabname + blockItem.GetIndexString();
                                            else subProvider.DisplayName = tabname;
                                        }

                                        // Double-tab openings hold a second level of providers
                                        // inside rule parameters whose ValueObject is a provider
                                        // collection, and those providers are renamed the same
                                        // way. Inner providers skip only CustomHeaderSill and
                                        // CustomDisplayName, so JoinedOpeningBottomTrimmer and
                                        // JoinedTrimmerCustomType are renamed at this level though
                                        // not at the outer one. A failure stops the rest of this
                                        // provider's inner renaming, but the outer loop continues.
                                        if (subProvider is Classes.DataClasses.DefaultConfig.ViewModel.Openings.DoubleTabOpeningRuleParameterProviderBase doubleTabs)
                                        {
                                            try
                                            {
                                                foreach (var ruleParameter in doubleTabs.RuleParameters)
                                                {
                                                    if (ruleParameter.ValueObject is ObservableCollectionEx<RalteZo.Revit.FramingExtensions4D.Classes.DataClasses.DefaultConfig.IRuleParameterExtendedProvider> subNames)
                                                    {
                                                        foreach (var innerProvider in subNames)
                                                        {
                                                            // The null check here matters because the outer loop
                                                            // checks only its tab, not each provider in the
                                                            // collection.
                                                            if (innerProvider != null && innerProvider.TAG != "CustomHeaderSill"
                                                            && innerProvider.TAG != "CustomDisplayName")
                                                            {
                                                                string tabname = GetTabName(Ct, innerProvider.TAG, innerProvider.GroupName, innerProvider.StudsType, mt);
                                                                if (innerProvider is Classes.DataClasses.DefaultConfig.ViewModel.NoggingInfoVM noggingItem)
                                                                    innerProvider.DisplayName = tabname +
                                                                        Classes.DataClasses.DefaultConfig.ViewModel.NoggingInfoVM.GetRomanNumberFromIndexSkipFirst(noggingItem.Index);
                                                                else if (innerProvider is Classes.DataClasses.DefaultConfig.ViewModel.Noggings.NoggingBlockVm blockItem2)
                                                                    innerProvider.DisplayName = tabname + blockItem2.GetIndexString();
                                                                else innerProvider.DisplayName = tabname;
                                                            }
                                                        }
                                                    }
                                                }
                                            }
                                            catch { }
                                        }
                                    }
                                }
                            }
                        }
                        catch { }
                    }
                }
            }
            catch { }
        }
        /// <summary>
        /// Returns the stud-type name from StudTypeUtilities for a valid stud type, or else
        /// defaultValue, which callers fill with the provider's GroupName. Example: st = INVALID
        /// returns GroupName unchanged. A lookup that returns null, empty or whitespace text, or
        /// that throws, also falls back to GroupName.
        /// </summary>
        private string GetTabName(ConfigurationType ct,string tabTag,string defaultValue,Classes.Mark.StudType st, Autodesk.Revit.DB.Structure.StructuralMaterialType mt)
        {
            try
            {
                if(st != Classes.Mark.StudType.INVALID)
                {
                    // The lookup receives the configuration, material and tab tag as well as the
                    // stud type, so the same stud type can be named differently per configuration
                    // or material.
                    string tabName= Classes.Mark.StudTypeUtilities.GetEnumName(st, ct, mt, tabTag);
                    if( ! string.IsNullOrWhiteSpace(tabName))
                        return tabName;
                }
            }catch { }
            return defaultValue;
        }
    }
}
