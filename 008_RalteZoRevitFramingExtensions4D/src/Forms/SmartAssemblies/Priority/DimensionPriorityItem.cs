/*
 * Measurable item kinds, and a selectable priority entry that wraps one kind; both entry
 * properties notify through SetProperty.
 */
using RalteZo.Wpf.Extensions.Base;

namespace RalteZo.Revit.FramingExtensions4D.Forms.SmartAssemblies.Priority;

/// <summary>What a smart assembly dimension can measure.</summary>
public enum DimensionableItemType
{
    HostedElements,
    Openings,
    ClosedLoopHoles,
    TotalDimenison,
    CutOpeningByDepth,
    CutOpeningNonStandart,
    HostedMasses,
    HostedSteelElements,
    CutHole,
    Rebar
}

/// <summary>An entry of the dimensioning priority list.</summary>
public class DimensionPriorityItem : NotifyBase
{
    private bool _isSelected;
    /// <summary>
    /// Without a set value the entry holds HostedElements, the first kind, and is not selected.
    /// </summary>
    private DimensionableItemType _item;

    public bool IsSelected { get => _isSelected; set => SetProperty(ref _isSelected, value); }
    public DimensionableItemType Item { get => _item; set => SetProperty(ref _item, value); }
}
