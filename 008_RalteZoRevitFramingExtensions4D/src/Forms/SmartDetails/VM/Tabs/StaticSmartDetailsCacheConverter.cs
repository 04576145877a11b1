/*
 * A WPF multi-value converter that turns a selected category into the list of family types offered
 * for choice. Because ProvideValue returns the instance, it can also be used inline as a markup
 * extension. The first bound value is parsed as SelectCategory, and the global smart-details tool
 * type then selects one of two filters. Both filters draw on SmartDetailsCacheController's
 * non-filtered elements for DetailSettings.doc. Any exception or unparsable value yields null.
 * GetDetailPlacementType separately maps a type's family placement to a DetailPlacementType.
 */
using RalteZo.Revit.FramingExtensions4D.Classes.WorkShop.VM;
using RalteZo.Revit.FramingExtensions4D.Forms.SmartDetails.Controllers;
using RalteZo.Revit.FramingExtensions4D.Forms.SmartDetails.Model;
using RalteZo.Revit.FramingExtensions4D.Forms.SmartDetails.Model.Configurations;
using RalteZo.ElementUtils;
using Autodesk.Revit.DB;
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Windows.Data;
using System.Windows.Markup;
using System.Linq;
using Autodesk.Revit.DB.Structure;
using Ac.Mui;

namespace RalteZo.Revit.FramingExtensions4D.Forms.SmartDetails.VM.Tabs
{
	public class StaticSmartDetailsCacheConverter : MarkupExtension, IMultiValueConverter
	{
		public object Convert(object[] values, Type targetType, object parameter, CultureInfo culture)
		{
			try
			{
				// A null or empty values array throws here, and the catch turns that into null.
				// Enum.TryParse also accepts numeric strings, so "3" parses even when no member is
				// named for it.
				if (Enum.TryParse(values[0].ToString(), out SelectCategory selectedCategory))
				{
					if (SmartDetailsGlobalSettings.SmartDetailsToolType.IsSmartDetails())
						return GetValidTypes(selectedCategory);
					else
						return GetPointBasedTypes(selectedCategory);
				}
			}
			catch
			{
				return null;
			}
			return null;
        }

        private List<ElementAndIdAndName> GetValidTypes(SelectCategory selectedCategory)
		{
			// The trailing true argument and the category mapping are passed through to the cache
			// controller as they stand.
			var cacheResult = SmartDetailsCacheController.GetNonFilteredElementsByCategory(DetailSettings.doc, selectedCategory.ToBuiltinCategories(), true);
			// The list always begins with a "none" entry: a null element, InvalidElementId, and
			// the localized "cNone" label.
			var result = new List<ElementAndIdAndName>() {new ElementAndIdAndName(null,ElementId.InvalidElementId, Localization.GetString("cNone"))};

			// Only FamilySymbols whose family is work-plane based or curve based are kept. If
			// Family is null, the ?. comparison is false and the symbol is dropped.
			result.AddRange(cacheResult.Where(fs => (fs.Elem is FamilySymbol && (fs.Elem as FamilySymbol).Family?.FamilyPlacementType == FamilyPlacementType.WorkPlaneBased) ||
												   (fs.Elem is FamilySymbol && (fs.Elem as FamilySymbol).Family?.FamilyPlacementType == FamilyPlacementType.CurveBased)));

			return result;
		}

		private List<ElementAndIdAndName> GetPointBasedTypes(SelectCategory selectedCategory)
		{
			var cacheResult = SmartDetailsCacheController.GetNonFilteredElementsByCategory(DetailSettings.doc, selectedCategory.ToBuiltinCategories(), true);

			// The default filter keeps work-plane-based family symbols.
			Func<ElementAndIdAndName, bool> mainLogicCondition = fs => (fs.Elem is FamilySymbol && (fs.Elem as FamilySymbol).Family.FamilyPlacementType == FamilyPlacementType.WorkPlaneBased);
			if (selectedCategory == SelectCategory.FabricationDuctwork)
				mainLogicCondition = fs => true;
				// This if stands on its own, apart from the FabricationDuctwork check, and runs
				// after it. For a fitting category it replaces the filter with one that keeps only
				// one-level-based symbols whose part type passes IsValidFittingPartType. If a
				// category were both, the fitting rule would win.
				if (selectedCategory.IsFitting())
				mainLogicCondition = fs => fs.Elem is FamilySymbol && (fs.Elem as FamilySymbol).Family.FamilyPlacementType == FamilyPlacementType.OneLevelBased
				 && SmartDetailSupportedCategories.IsValidFittingPartType(PartTypeUtils.GetPartType(fs.Elem as FamilySymbol));

			var result = new List<ElementAndIdAndName>() { new ElementAndIdAndName(null, ElementId.InvalidElementId, Localization.GetString("cNone")) };

			result.AddRange(cacheResult.Where(mainLogicCondition));

			return result;
		}

		public static DetailPlacementType GetDetailPlacementType(ElementType fs)
		{
			// When fs is null, is not a FamilySymbol, or has a null Family, the switch value is
			// null and falls to Undefined. For example, a curve-based family gives LineBased.
			switch ((fs as FamilySymbol)?.Family?.FamilyPlacementType)
			{
				case FamilyPlacementType.CurveBased:
					return DetailPlacementType.LineBased;
				case FamilyPlacementType.WorkPlaneBased:
					return DetailPlacementType.PointBased;
				default:
					return DetailPlacementType.Undefined;
			}
		}
		/// <summary>
		/// The converter is one-way, so ConvertBack supplies no values.
		/// </summary>
		public object[] ConvertBack(object value, Type[] targetTypes, object parameter, CultureInfo culture)
		{
			return null;
		}
		/// <summary>
		/// Returning this lets XAML use the converter directly as a markup extension, with no
		/// separate resource declaration.
		/// </summary>
		public override object ProvideValue(IServiceProvider serviceProvider)
		{
			return this;
		}
	}

}
