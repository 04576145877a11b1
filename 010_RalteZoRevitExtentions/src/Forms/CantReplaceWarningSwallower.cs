/*
 * Checks each failure message from a Revit transaction and rolls the transaction back if any
 * message has had three or more resolution attempts (showing a dialog first) or is the family
 * CannotMakeTypeCB failure; otherwise processing continues.
 */
using Autodesk.Revit.DB;
using Autodesk.Revit.UI;
using System.Collections.Generic;

namespace RalteZo.Revit.Extentions.Forms;
public class CantReplaceWarningSwallower : IFailuresPreprocessor
{
    public FailureProcessingResult PreprocessFailures(FailuresAccessor failuresAccessor)
    {
        IList<FailureMessageAccessor> failureMessages = failuresAccessor.GetFailureMessages();
        failuresAccessor.GetTransactionName();
        foreach (FailureMessageAccessor item in failureMessages)
        {
            if (failuresAccessor.GetAttemptedResolutionTypes(item).Count >= 3)
            {
                TaskDialog.Show("Error", "Cannot resolve failures - transaction will be rolled back.");
                return FailureProcessingResult.ProceedWithRollBack;
            }
            // The first message that matches either check returns at once, so later messages are
            // not checked, and this rollback shows no dialog.
            if (item.GetFailureDefinitionId() == BuiltInFailures.FamilyFailures.CannotMakeTypeCB)
            {
                return FailureProcessingResult.ProceedWithRollBack;
            }
        }
        return FailureProcessingResult.Continue;
    }
}
