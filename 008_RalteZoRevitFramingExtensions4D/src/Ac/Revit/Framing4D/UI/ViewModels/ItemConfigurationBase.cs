/*
 * Holds the identity of a framing configuration in an XML-serializable form: name, display name,
 * guid, configuration type and structural material. A wall variant also carries a thickness.
 * GetNone builds the placeholder entry of type NONE. DisplayName falls back to Name, so an entry
 * with a name always shows text.
 */
using System;
using System.Xml.Serialization;
using RalteZo.Revit.FramingExtensions4D.Classes.DataClasses.DefaultConfig;
using RalteZo.Revit.FramingExtensions4D.Classes.Utils;
using Ac.Mui;

namespace Ac.Revit.Framing4D.UI.ViewModels
{
    public class FrameConfigurationBase
    {
        private string? _name;
        private string? _displayName;
        private string? _guid;
        private Config.ConfigurationType _ct;

        public Config.ConfigurationType Ct { get => _ct; set => _ct = value; }
        public string? Name { get => _name; set => _name = value; }
        /// <summary>
        /// Marked XmlIgnore, so after deserialization _displayName is empty and DisplayName returns
        /// Name.
        /// </summary>
        [XmlIgnore]
        public string? DisplayName
        {
            get
            {
                if (string.IsNullOrWhiteSpace(_displayName))
                    return Name;
                return _displayName;
            }
            set => _displayName = value;
        }
        public string? Guid { get => _guid; set => _guid = value; }

        public Autodesk.Revit.DB.Structure.StructuralMaterialType StrMaterialType = Autodesk.Revit.DB.Structure.StructuralMaterialType.Wood;

        public FrameConfigurationBase() { }

        public FrameConfigurationBase(string name, string guid, Config.ConfigurationType configurationType, int structuralMaterialType, string? displayName = null)
        {
            _name = name;
            _guid = guid;
            Ct = configurationType;
            try
            {
                // The int is cast straight to the enum, so it must follow StructuralMaterialType's
                // own numbering.
                StrMaterialType = (Autodesk.Revit.DB.Structure.StructuralMaterialType)structuralMaterialType;
            }
            catch { }
            _displayName = displayName;
        }

        public static FrameConfigurationBase GetNone()
        {
            // The NONE entry uses guid "-1", material value 0 and, as its name, the description of
            // ConfigurationType.NONE.
            return new FrameConfigurationBase(GetNoneString(), "-1", Config.ConfigurationType.NONE, 0);
        }

        public static string GetNoneString()
        {
            return EnumHellper.GetDescription(Config.ConfigurationType.NONE);
        }
    }

    public class FrameConfigurationBaseSmartWalls : FrameConfigurationBase
    {
        /// <summary>
        /// Not serialized; it stays -1 unless it is set through the second constructor.
        /// </summary>
        [XmlIgnore]
        public double ThicknessApi = -1;
        public FrameConfigurationBaseSmartWalls() { }

        public FrameConfigurationBaseSmartWalls(string name, string guid, Config.ConfigurationType configurationType, int structuralMaterialType, double thicknessApi) 
            : base(name, guid, configurationType, structuralMaterialType)
        {
            ThicknessApi = thicknessApi;
        }
    }
}
