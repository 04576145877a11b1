/*
 * Tests small helpers from the extensions library: a failure preprocessor that either rolls the
 * transaction back or lets it continue, factories for pseudo-parameter descriptors with fixed
 * GUIDs and the string predicates that recognize those GUIDs, the ToString texts of two data
 * classes, and a file-name check.
 */
using System.IO;
using Autodesk.Revit.DB;
using RalteZo.BimCore.Enums;
using RalteZo.Revit.Extentions.Calculate.Heating;
using RalteZo.Revit.Extentions.Common.Controls.SortMarkClasses.Controllers;
using RalteZo.Revit.Extentions.Common.Controls.SortMarkClasses.HellperClasses;
using RalteZo.Revit.Extentions.Forms;
using RalteZo.Revit.Extentions.Utilities;
using Xunit;

namespace RalteZo.Tests.Part010;

public class ExtentionsTests
{
    /// <summary>
    /// Each run builds a fresh swallower over a failures accessor named "Replace". It rolls back
    /// for a message with three resolution types or when CannotMakeTypeCB is among the messages,
    /// and continues with no messages or one message with two resolution types.
    /// </summary>
    [Fact]
    public void CantReplaceWarningSwallowerRollsBackOrContinues()
    {
        var other = new FailureDefinitionId(Guid.NewGuid());
        FailureProcessingResult Preprocess(params FailureMessageAccessor[] messages) =>
            new CantReplaceWarningSwallower().PreprocessFailures(new FailuresAccessor("Replace", messages));
        // Console output is captured only around the first call and restored in finally, so other
        // tests write to the real console even if the assertion fails.
        var console = Console.Out;
        var output = new StringWriter();
        Console.SetOut(output);
        try
        {
            Assert.Equal(FailureProcessingResult.ProceedWithRollBack, Preprocess(new FailureMessageAccessor(other, new FailureResolutionType[3])));
        }
        finally
        {
            Console.SetOut(console);
        }
        Assert.Contains("Cannot resolve failures - transaction will be rolled back.", output.ToString());
        Assert.Equal(FailureProcessingResult.ProceedWithRollBack,
            Preprocess(new FailureMessageAccessor(other), new FailureMessageAccessor(BuiltInFailures.FamilyFailures.CannotMakeTypeCB)));
        Assert.Equal(FailureProcessingResult.Continue, Preprocess());
        Assert.Equal(FailureProcessingResult.Continue, Preprocess(new FailureMessageAccessor(other, new FailureResolutionType[2])));
    }

    /// <summary>
    /// Each factory gives a descriptor with a fixed GUID string and display name. The create-shared
    /// parameter info reuses the GUID and name of its param info with StorageType.None and the
    /// virtual flag, and the sort-mark data is a virtual, read-only integer.
    /// </summary>
    [Fact]
    public void AdditionalCalculatedParamInfosCarryGuidsNamesAndFlags()
    {
        var byConfig = AdditionalCalculatedParamInfoUtils.ConstructByConfigurationParamInfo();
        Assert.Equal(("6D0E0173-3C21-4896-B996-9FB0F8EF743B", "<Select Predefined Configuration with Parameter>"), (byConfig.Uid, byConfig.Name));
        var createShared = AdditionalCalculatedParamInfoUtils.ConstructCreateSharedParamParamInfo();
        Assert.Equal(("9F2B2CB6-2F4E-4915-B0DB-F47B31083911", "<Create New Shared Parameter>"), (createShared.Uid, createShared.Name));
        var parameterInfo = AdditionalCalculatedParamInfoUtils.ConstructCreateSharedParamParameterInfo();
        Assert.Equal((createShared.Uid, createShared.Name, StorageType.None, true),
            (parameterInfo.Uid, parameterInfo.Name, parameterInfo.StorageType, parameterInfo.Virtual));
        var sortMark = AdditionalCalculatedParamInfoUtils.ConstructSortMarkNumberParameterData();
        Assert.Equal(("954C61B0-1066-4FE2-89EE-4832D32C8857", "Sort Mark Number", ParameterSource.Virtual, StorageType.Integer, true),
            (sortMark.Uid, sortMark.Name, sortMark.Source, sortMark.ParamStorageType, sortMark.IsReadOnly));
    }

    /// <summary>
    /// The rows form an identity pattern: each GUID passes its own predicate and fails the other
    /// two.
    /// </summary>
    [Theory]
    [InlineData("6D0E0173-3C21-4896-B996-9FB0F8EF743B", true, false, false)]
    [InlineData("9F2B2CB6-2F4E-4915-B0DB-F47B31083911", false, true, false)]
    [InlineData("954C61B0-1066-4FE2-89EE-4832D32C8857", false, false, true)]
    public void GuidPredicatesTellTheirOwnGuid(string uid, bool byConfig, bool createShared, bool sortMark)
    {
        Assert.Equal((byConfig, createShared, sortMark),
            (uid.IsByConfigParam(), uid.IsCreateSharedParamGuid(), uid.IsCalculatedSortMarkParamGuid()));
    }

    [Fact]
    public void ToStringGivesTexts()
    {
        var document = new Document();
        new Element(document);
        // symbolId=2 expects the symbol to be the second element made in the new document, after
        // the plain Element above.
        Assert.Equal("symbolId=2;Power=1200;Length=600", new RadiatorSymbolInfo(new FamilySymbol(document), 1200, 600).ToString());
        var item = new SortMarkViewItem { CurrentMark = "A1", NewMark = "A2", SortMarkId = "3", LastSortMarkId = "2", CalculatedSortMarkId = "5", LastCalculatedSortMarkId = "4" };
        Assert.Equal("CurrentMark : A1, New Mark : A2, Sort Mark Id : 3, Last Sort Mark Id : 2, Calculated Index : 5, Last Calculated Index : 4", item.ToString());
    }

    /// <summary>
    /// A name with spaces is accepted, while whitespace alone or a '?' is rejected.
    /// </summary>
    [Theory]
    [InlineData("Wall type 1", true)]
    [InlineData("   ", false)]
    [InlineData("a?b", false)]
    public void IsFileNameValid(string name, bool valid)
    {
        Assert.Equal(valid, name.IsFileNameValid(false));
    }
}
