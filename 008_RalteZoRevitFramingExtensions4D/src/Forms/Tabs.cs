/*
 * Two tab providers for the priority and note nodes, each starting from fixed display text and
 * images and recomputing one image from the settings when RefreshTabImages is called. The image
 * file name is built by appending short suffixes to a base name according to settings values, then
 * wrapped in a path. Exceptions during this are swallowed, so a failing read leaves the image as
 * it was or, for the priority tab, falls back to the base name.
 */
using RalteZo.CommonControls.UI.TreeConfiguration.Classes;
using RalteZo.Revit.FramingExtensions4D.Forms.SmartAssemblies.DimensioningConfig;
using RalteZo.Revit.FramingExtensions4D.Forms.SmartAssemblies.Priority;

namespace RalteZo.Revit.FramingExtensions4D.Forms
{
    public class DimensionPriorityTabProvider: TreeViewTabProviderBase
    {
        public DimensionPriorityTabProvider() : base()
        {
            TAG = "DimensioningPriority";
            this.DisplayName = "Dimensioning Priority and Notes";
            this.TabOutterImage = $"pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\SM\\TabSide\\DimensionPrioritySide.png";


            TabInnerImage = $"pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\SM\\Tabs\\DimensioningPriority.png";

        }

        /// <summary>
        /// Unlike the other providers, this updates the side image, TabOutterImage, and not
        /// TabInnerImage.
        /// </summary>
        public void RefreshTabImages(SmartAssembliesSettingsVM settings)
        {
            try

            {
                string img = "DimensionPrioritySide";



                try
                {
                    // Find returns the first entry with IsSelected set, so only that entry decides
                    // the suffix; with none selected the name stays DimensionPrioritySide, the
                    // same image the constructor sets.
                    var firstPriority = settings.DimesnionPrioritys.Priority.Find(x => x.IsSelected);

                    if (firstPriority != null)
                    {
                        DimensionableItemType Item = firstPriority.Item;

                        // Example: a first selected entry of type Openings gives
                        // DimensionPrioritySideOO.png. HostedElements and HostedSteelElements both
                        // add HE, and any value not listed adds nothing.
                        switch (Item)
                        {
                            case DimensionableItemType.HostedElements:
                                img += "HE";
                                break;
                            case DimensionableItemType.Openings:
                                img += "OO";
                                break;
                            case DimensionableItemType.ClosedLoopHoles:
                                img += "HH";
                                break;
                            case DimensionableItemType.TotalDimenison:
                                img += "TD";
                                break;
                            case DimensionableItemType.CutOpeningByDepth:
                                img += "SC";
                                break;
                            case DimensionableItemType.CutOpeningNonStandart:
                                img += "NC";
                                break;
                            case DimensionableItemType.HostedMasses:
                                img += "WS";
                                break;
                            case DimensionableItemType.HostedSteelElements:
                                img += "HE";
                                break;
                            case DimensionableItemType.CutHole:
                                img += "PC";
                                break;
                            case DimensionableItemType.Rebar:
                                img += "RB";
                                break;
                            default:
                                break;
                        }
                    }



                }
                catch
                {

                }



                // Reached even when the lookup above throws, since that failure is caught inside
                // it; the side image then reverts to the base name.
                this.TabOutterImage = $"pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\SM\\TabSide\\{img}.png";

            }
            catch
            {

            }
        }

    }



    public class NotePositioningTabProvider : TreeViewTabProviderBase
    {
        public NotePositioningTabProvider() : base()
        {
            TAG = "NotesPositioning";
            this.DisplayName = "Note Positioning";
            this.TabOutterImage = $"pack://application:,,,/RalteZo.Revit.FramingExtensions4D;component\\Forms\\Resources\\Images\\SM\\TabSide\\NotePositioningSide.png";

        }

        /// <summary>
        /// Builds the inner image name from the note positioning settings; unlike the constructor's
        /// pack URI, the result is a relative path.
        /// </summary>
        public void RefreshTabImages(SmartAssembliesSettingsVM settings)
        {
            try

            {


                string img = "NotePositioning";


                // The four underline side flags count only when PutNoteUnderlines is true;
                // otherwise they are ignored.
                if (settings.DimesnionPrioritys.NotePositioningSettings.PutNoteUnderlines == true)
                {
                    // Suffixes are added in the fixed order T, B, L, R, then C, so top and right
                    // underlines with joined corners give NotePositioningTRC.png.
                    if (settings.DimesnionPrioritys.NotePositioningSettings.NoteUnderlineTop == true)
                    {
                        img += $"T";
                    }

                    if (settings.DimesnionPrioritys.NotePositioningSettings.NoteUnderlineBottom == true)
                    {
                        img += $"B";
                    }

                    if (settings.DimesnionPrioritys.NotePositioningSettings.NoteUnderlineLeft == true)
                    {
                        img += $"L";
                    }

                    if (settings.DimesnionPrioritys.NotePositioningSettings.NoteUnderlineRight == true)
                    {
                        img += $"R";
                    }


                }

                // Checked independently of the underline switch: underlines off with joined
                // corners gives NotePositioningC.png.
                if (settings.DimesnionPrioritys.NotePositioningSettings.JoinDimensionCorners == true)
                {
                    img += $"C";
                }

                img += $".png";



                TabInnerImage = $"..\\Resources\\Images\\SM\\Tabs\\{img}";



            }
            catch
            {

            }

        }

    }



}
