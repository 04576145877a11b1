/*
 * Tab providers for the geometry and smart dimensions tree nodes. Each constructor fixes a TAG, a
 * display name and a side image. A RefreshTabImages method, called by name through reflection,
 * rebuilds TabInnerImage from the settings by appending suffix letters to a base name and adding
 * .png. Suffixes depend on PositioningRule, join flags, main element priorities and a cut size
 * threshold; settings that match no case leave the bare base name. Exceptions during a refresh are
 * swallowed, and since the assignment is the last step, a failed read leaves the previous image in
 * place.
 */
using RalteZo.CommonControls.UI.TreeConfiguration.Classes;
using RalteZo.Revit.FramingExtensions4D.Forms.SmartAssemblies;
using RalteZo.Revit.FramingExtensions4D.Forms.SmartAssemblies.DimensioningConfig;

namespace RalteZo.Revit.FramingExtensions4D.Forms
{
   

    public class OpeningsSettings
    {
        string CurrentNode = "Main";
        string CurrentTab = "InView";

        public OpeningsSettings()
        {

        }
    }

    public class CommonDimensioningInViewTabProvider : TreeViewTabProviderBase
    {




        public CommonDimensioningInViewTabProvider() : base()
        {
            TAG = "CommonDimensioningInView";
            this.DisplayName = "Common Dimensioning in View";
            this.TabOutterImage = $"pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\SM\\TabSide\\CommonDimensioningSide.png";

        }

        /// <summary>
        /// Suffixes follow the fixed order F, S, B, one for each check that returns true; Front and
        /// Back only gives CommonDimensioningFB.png, and none gives CommonDimensioning.png.
        /// </summary>
        public void RefreshTabImages(SmartAssembliesSettingsVM settings)
        {
            try

            {


                string img = "CommonDimensioning";


                if (settings.MainElementPriorities.Front() == true)
                {
                    img += $"F";
                }

                if (settings.MainElementPriorities.Side() == true)
                {
                    img += $"S";
                }

                if (settings.MainElementPriorities.Back() == true)
                {
                    img += $"B";
                }

                img += $".png";



                // The inner image is a relative path, while the side image set in the constructor
                // is a pack URI.
                TabInnerImage = $"..\\Resources\\Images\\SM\\Tabs\\{img}";



            }
            catch
            {

            }

        }
    }


    public class DimensioningRulesTabProvider : TreeViewTabProviderBase
    {
        public DimensioningRulesTabProvider() : base()
        {
            TAG = "DimensioningRules";
            this.DisplayName = "Dimensioning Rules";
            this.TabOutterImage = $"pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\SM\\TabSide\\DimensioningRulesSide.png";


        }

        public void RefreshTabImages(SmartAssembliesSettingsVM settings)
        {
            try

            {

               // C TL = top left
               // C NS = No settings


                string img = "DimensioningRules";
                // Two separate checks on one value, so at most one suffix is added; any other rule
                // leaves DimensioningRules.png.
                if (settings.PositioningRule == DimensionPositioningRules.TopLeft)
                {
                    img += $"TL";
                }


                if (settings.PositioningRule == DimensionPositioningRules.NoRule)
                {
                    img += $"NS";
                }
                  

                img += $".png";

                TabInnerImage = $"..\\Resources\\Images\\SM\\Tabs\\{img}";

            }
            catch
            {

            }
        }

    }



    public class NonStandartCutsTabProvider : TreeViewTabProviderBase
    {
        public NonStandartCutsTabProvider() : base()
        {
            TAG = "NonStandartCuts";
            this.DisplayName = "NonStandardCuts";
            this.TabOutterImage = $"pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\SM\\TabSide\\NonStandartCutsSide.png";


        }

        public void RefreshTabImages(SmartAssembliesSettingsVM settings)
        {
            try

            {

                // C TL = top left
                // C NS = No settings
                string img = "NonStandartCuts";
                // TL or NS comes first, then J when non-standard cuts are joined: TopLeft with
                // joining gives NonStandartCutsTLJ.png.
                if(settings.PositioningRule == DimensionPositioningRules.TopLeft)
                {
                    img += $"TL";
                }
                else if(settings.PositioningRule == DimensionPositioningRules.NoRule)
                {
                    img += $"NS";
                }
                 

                if(settings.JoinNonStandartCuts==true)
                {
                    img += $"J";
                }


                img += $".png";
                TabInnerImage = $"..\\Resources\\Images\\SM\\Tabs\\{img}";

            }
            catch
            {

            }
        }

    }



    public class StandartCutsTabProvider : TreeViewTabProviderBase
    {
        public StandartCutsTabProvider() : base()
        {
            TAG = "StandartCuts";
            this.DisplayName = "StandardCuts";
            this.TabOutterImage = $"pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\SM\\TabSide\\StandartCutsSide.png";


        }

        public void RefreshTabImages(SmartAssembliesSettingsVM settings)
        {
            try

            {

                // C TL = top left
                // C NS = No settings
                string img = "StandartCuts";
                if(settings.PositioningRule == DimensionPositioningRules.TopLeft)
                {
                    img += $"TL";
                }
                else if(settings.PositioningRule == DimensionPositioningRules.NoRule)
                {
                    img += $"NS";
                }

                // JALL takes precedence: when cuts of both kinds are joined, JoinStandartCuts is
                // not checked, so NoRule with both flags set gives StandartCutsNSJALL.png and no
                // extra J.
                if(settings.JoinStandartAndNonStandartCuts==true)
                {
                    img += $"JALL";
                }
                else if(settings.JoinStandartCuts==true)
                {
                    img += $"J";
                }


                img += $".png";
                TabInnerImage = $"..\\Resources\\Images\\SM\\Tabs\\{img}";

            }
            catch
            {

            }
        }

    }


    public class OpeningsTabProvider : TreeViewTabProviderBase
    {
        public OpeningsTabProvider() : base()
        {
            TAG = "Openings";
            this.DisplayName = "Openings";
            this.TabOutterImage = $"pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\SM\\TabSide\\OpeningsSide.png";


        }

        public void RefreshTabImages(SmartAssembliesSettingsVM settings)
        {
            try

            {

                // C TL = top left
                // C NS = No settings
                string img = "Openings";
                if (settings.PositioningRule == DimensionPositioningRules.TopLeft)
                {
                    img += $"TL";
                }
                else if (settings.PositioningRule == DimensionPositioningRules.NoRule)
                {
                    img += $"NS";
                }


                // J goes after the rule suffix and before the size suffix.
                if (settings.JoinOpeningsInOneLine == true)
                {
                    img += $"J";
                }

                



                // One of DO or DC ends every name built here. The comparison is strict: a value of
                // 5 adds DO and 4 adds DC, so TopLeft, joined openings and 5 give
                // OpeningsTLJDO.png.
                if (settings.CutIsOpeningIfBiggerThen > 4)
                {
                    img += $"DO";
                }
                else
                {
                    img += $"DC";
                }
             

                img += $".png";
                TabInnerImage = $"..\\Resources\\Images\\SM\\Tabs\\{img}";

            }
            catch
            {

            }
        }

    }


    public class MeSlitOnEqualityTabProvider : TreeViewTabProviderBase
    {
        public MeSlitOnEqualityTabProvider() : base()
        {
            TAG = "MESlitOnEquality";
            this.DisplayName = "Split Dimensions on Equality";
            this.TabOutterImage = $"pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\SM\\TabSide\\JointDimensionsSide.png";


        }

        public void RefreshTabImages(SmartAssembliesSettingsVM settings)
        {
            try

            {


               // JointDimensionsJ.png
                string img = "JointDimensions";
                // Only the split-on-equality flag is read here; any value other than true leaves
                // JointDimensions.png.
                if (settings.MainElementSplitOnEquality.SplitDimensionsOnEquality == true)
                {
                    img += $"J";
                }
                 
                img += $".png";
                TabInnerImage = $"..\\Resources\\Images\\SM\\Tabs\\{img}";

            }
            catch
            {

            }
        }

    }






    public class SmartDimensioningTabProvider : TreeViewTabProviderBase
    {
        public SmartDimensioningTabProvider() : base()
        {
            TAG = "SmartDimensioningTabTemplate";
            // The display name comes from a localization lookup by key, unlike the fixed strings
            // of the other providers.
            this.DisplayName = Ac.Mui.Localization.GetString("globalCaptionSmartDimensions");
            this.TabOutterImage = $"pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\SM\\TabSide\\SmartDimensionsSide.png";

            // Both the side and the inner image are set here as pack URIs.
            TabInnerImage = $"pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\SM\\Tabs\\SmartDimensionsBottom.png";

        }




        public void RefreshTabImages(SmartAssembliesSettingsVM settings)
        {

          

            
        }
    }


}
