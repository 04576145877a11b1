/*
 * Keeps a type's name, family name, UID, width and depth, copied from a CommonTypeInfoBase or
 * SerializedType or passed in directly. The IsEqaulTo overloads then check such a type against
 * this record by name, family and UID.
 */
using RalteZo.Revit.FramingExtensions4D.Classes.DataClasses.DefaultConfig.OpeningModel.Configurations.LayeredTypes;

namespace RalteZo.Revit.FramingExtensions4D.Classes.DataClasses.DefaultConfig
{
    public class OriginalTypeInfoNotFoundInCurrentProject 
    {
        /// <summary>
        /// Copies all five values; a null argument throws at the first property read.
        /// </summary>
        public OriginalTypeInfoNotFoundInCurrentProject(CommonTypeInfoBase commonTypeInfo)
        {
            TypeName = commonTypeInfo.TypeName;
            TypeFamilyName = commonTypeInfo.TypeFamilyName;
            TypeUID = commonTypeInfo.TypeUID;
            Width = commonTypeInfo.Width;
            Depth = commonTypeInfo.Depth;
        }

        public OriginalTypeInfoNotFoundInCurrentProject(SerializedType commonTypeInfo)
        {
            TypeName = commonTypeInfo.TypeName;
            TypeFamilyName = commonTypeInfo.TypeFamilyName;
            TypeUID = commonTypeInfo.TypeUID;
            Width = commonTypeInfo.Width;
            Depth = commonTypeInfo.Depth;

        }

        /// <summary>
        /// Takes the family name before the type name, in the reverse of the property order.
        /// </summary>
        public OriginalTypeInfoNotFoundInCurrentProject(string typeFamilyName, string typeName, string typeUid, double width, double depth)
        {
            TypeFamilyName = typeFamilyName;
            TypeName = typeName;
            TypeUID = typeUid;
            Width = width;
            Depth = depth;
        }

        public string TypeName { get; set; }

        /// <summary>
        /// Get-only, so the family name is fixed once a constructor sets it.
        /// </summary>
        public string TypeFamilyName { get; }

        public string TypeUID { get; set; }
        public double Width { get; set; }
        public double Depth { get; set; }

        /// <summary>
        /// Equality uses the three identifying strings with ordinal == comparison; width and depth
        /// are ignored, so differently sized entries still match. Null gives false.
        /// </summary>
        public bool IsEqaulTo(CommonTypeInfoBase  commonTypeInfo)
        {
            if (commonTypeInfo == null) return false;

            if ((commonTypeInfo.TypeName == TypeName) &&
                (commonTypeInfo.TypeFamilyName == TypeFamilyName) &&
                (commonTypeInfo.TypeUID == TypeUID)
                )
                return true;

            return false;
        }
        
        /// <summary>
        /// Same three-field test, for a SerializedType.
        /// </summary>
        public bool IsEqaulTo(SerializedType commonTypeInfo)
        {
            if (commonTypeInfo == null) return false;

            if ((commonTypeInfo.TypeName == TypeName) &&
                (commonTypeInfo.TypeFamilyName == TypeFamilyName) &&
                (commonTypeInfo.TypeUID == TypeUID)
                )
                return true;

            return false;
        }
    }
}
