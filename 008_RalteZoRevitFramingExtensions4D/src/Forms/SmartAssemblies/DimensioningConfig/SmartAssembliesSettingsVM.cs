/*
 * Holds the smart assembly dimensioning settings as bindable view models. Scalar options notify
 * their changes through SetProperty, while nested view models group the main-element face choices,
 * equality splitting, visibility and the ordered priority list. The nested objects are created
 * along with the settings, so a fresh instance has no null groups, but replacing a group through
 * its setter raises no change notice. MainElementPrioritiesVM answers for each position whether
 * dimensions are made, and DimensionPrioritiesVM starts with one entry for every measurable item
 * kind.
 */
using Prism.Events;
using RalteZo.Revit.FramingExtensions4D.Classes.DataClasses.ParamDictionaries;
using RalteZo.Revit.FramingExtensions4D.Forms.SmartAssemblies.Priority;
using RalteZo.Wpf.Extensions.Base;
using RalteZo.Wpf.Extensions.ObservableCollections;

namespace RalteZo.Revit.FramingExtensions4D.Forms.SmartAssemblies.DimensioningConfig;

/// <summary>The smart assembly dimensioning settings that the settings tree edits.</summary>
public class SmartAssembliesSettingsVM : NotifyBase
{
    private DimensionPositioningRules _positioningRule;
    private bool _joinNonStandartCuts;
    private bool _joinStandartCuts;
    private bool _joinStandartAndNonStandartCuts;
    private bool _joinOpeningsInOneLine;
    private double _cutIsOpeningIfBiggerThen;

    public IEventAggregator _eventAggregator;

    public DimensionPositioningRules PositioningRule { get => _positioningRule; set => SetProperty(ref _positioningRule, value); }
    public bool JoinNonStandartCuts { get => _joinNonStandartCuts; set => SetProperty(ref _joinNonStandartCuts, value); }
    public bool JoinStandartCuts { get => _joinStandartCuts; set => SetProperty(ref _joinStandartCuts, value); }
    public bool JoinStandartAndNonStandartCuts { get => _joinStandartAndNonStandartCuts; set => SetProperty(ref _joinStandartAndNonStandartCuts, value); }
    public bool JoinOpeningsInOneLine { get => _joinOpeningsInOneLine; set => SetProperty(ref _joinOpeningsInOneLine, value); }
    public double CutIsOpeningIfBiggerThen { get => _cutIsOpeningIfBiggerThen; set => SetProperty(ref _cutIsOpeningIfBiggerThen, value); }

    /// <summary>
    /// The groups are built with the settings, so readers need no null check unless a caller
    /// assigns null.
    /// </summary>
    public MainElementPrioritiesVM MainElementPriorities { get; set; } = new();
    public SplitOnEqualityVM MainElementSplitOnEquality { get; set; } = new();
    public VisibilityVM VisibilityMainElement { get; set; } = new();
    public DimensionPrioritiesVM DimesnionPrioritys { get; set; } = new();
}

/// <summary>Which faces of the main element are dimensioned, one entry per position.</summary>
public class MainElementPrioritiesVM
{
    /// <summary>
    /// Starts with one entry per position, in the order Front, Sides, Back; each entry's other
    /// values keep their defaults.
    /// </summary>
    public ObservableCollectionEx<DimensionSideAndJoinBetweenItem> Priorities { get; set; } =
    [
        new() { Position = DimensionElementsInViewPosition.Front },
        new() { Position = DimensionElementsInViewPosition.Sides },
        new() { Position = DimensionElementsInViewPosition.Back }
    ];

    public bool Front() => Creates(DimensionElementsInViewPosition.Front);
    public bool Side() => Creates(DimensionElementsInViewPosition.Sides);
    public bool Back() => Creates(DimensionElementsInViewPosition.Back);

    /// <summary>
    /// True when any entry at the position asks for dimensions; one such entry among duplicates is
    /// enough, and an empty list gives false for every position.
    /// </summary>
    private bool Creates(DimensionElementsInViewPosition position) => Priorities.Any(x => x.Position == position && x.CreateDimensions);
}

/// <summary>
/// A single flag for splitting dimensions on equality, starting false.
/// </summary>
public class SplitOnEqualityVM : NotifyBase
{
    private bool _splitDimensionsOnEquality;

    public bool SplitDimensionsOnEquality { get => _splitDimensionsOnEquality; set => SetProperty(ref _splitDimensionsOnEquality, value); }
}

/// <summary>The order in which dimensioned items are placed, and how notes are positioned.</summary>
public class DimensionPrioritiesVM
{
    /// <summary>
    /// One entry per DimensionableItemType value, in the order of their values, which is
    /// declaration order here; adding a member to that enum adds an entry, and none starts
    /// selected.
    /// </summary>
    public List<DimensionPriorityItem> Priority { get; set; } =
        Enum.GetValues(typeof(DimensionableItemType)).Cast<DimensionableItemType>().Select(x => new DimensionPriorityItem { Item = x }).ToList();

    public NotePositioningSettingsVM NotePositioningSettings { get; set; } = new();
}

/// <summary>
/// Note underline placement, one flag per side, and whether dimension corners are joined; all start
/// false.
/// </summary>
public class NotePositioningSettingsVM : NotifyBase
{
    private bool _putNoteUnderlines;
    private bool _noteUnderlineTop;
    private bool _noteUnderlineBottom;
    private bool _noteUnderlineLeft;
    private bool _noteUnderlineRight;
    private bool _joinDimensionCorners;

    public bool PutNoteUnderlines { get => _putNoteUnderlines; set => SetProperty(ref _putNoteUnderlines, value); }
    public bool NoteUnderlineTop { get => _noteUnderlineTop; set => SetProperty(ref _noteUnderlineTop, value); }
    public bool NoteUnderlineBottom { get => _noteUnderlineBottom; set => SetProperty(ref _noteUnderlineBottom, value); }
    public bool NoteUnderlineLeft { get => _noteUnderlineLeft; set => SetProperty(ref _noteUnderlineLeft, value); }
    public bool NoteUnderlineRight { get => _noteUnderlineRight; set => SetProperty(ref _noteUnderlineRight, value); }
    public bool JoinDimensionCorners { get => _joinDimensionCorners; set => SetProperty(ref _joinDimensionCorners, value); }
}
