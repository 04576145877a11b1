// Stand-in for Revit's API (not Revit): the failure API of a transaction. A FailuresAccessor is
// built from the failure messages of a transaction and the resolutions already tried for each.
namespace Autodesk.Revit.DB;

public interface IFailuresPreprocessor
{
    FailureProcessingResult PreprocessFailures(FailuresAccessor failuresAccessor);
}

public enum FailureProcessingResult
{
    Continue = 0,
    ProceedWithRollBack = 2
}

/// <summary>
/// Empty in this stub, so no resolution type can be named. Revit's enum has members such as Default
/// and DeleteElements.
/// </summary>
public enum FailureResolutionType
{
}

public class FailureDefinitionId(Guid guid) : IEquatable<FailureDefinitionId>
{
    public Guid Guid { get; } = guid;

    public bool Equals(FailureDefinitionId other) => other is not null && other.Guid == Guid;

    public override bool Equals(object obj) => Equals(obj as FailureDefinitionId);

    public override int GetHashCode() => Guid.GetHashCode();

    public static bool operator ==(FailureDefinitionId left, FailureDefinitionId right) => left is null ? right is null : left.Equals(right);

    public static bool operator !=(FailureDefinitionId left, FailureDefinitionId right) => !(left == right);
}

public static class BuiltInFailures
{
    public static class FamilyFailures
    {
        public static FailureDefinitionId CannotMakeTypeCB { get; } = new(new Guid("5b1f0a7e-3c2d-4e8f-9a61-2d7c4b9e8f10"));
    }
}

public class FailureMessageAccessor(FailureDefinitionId id, params FailureResolutionType[] attemptedResolutionTypes)
{
    internal IList<FailureResolutionType> AttemptedResolutionTypes { get; } = attemptedResolutionTypes;

    public FailureDefinitionId GetFailureDefinitionId() => id;
}

/// <summary>
/// Built here from a transaction name and messages. Revit gives a FailuresAccessor only to a
/// failure preprocessor and offers no public constructor.
/// </summary>
public class FailuresAccessor(string transactionName, params FailureMessageAccessor[] failureMessages)
{
    public IList<FailureMessageAccessor> GetFailureMessages() => failureMessages;

    public string GetTransactionName() => transactionName;

    public IList<FailureResolutionType> GetAttemptedResolutionTypes(FailureMessageAccessor failureMessage) => failureMessage.AttemptedResolutionTypes;
}
