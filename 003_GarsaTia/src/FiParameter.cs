using System;
using Autodesk.Revit.DB;

namespace GarsaTia
{
    /// <summary>
    /// Snapshot of a Revit Parameter taken in the constructor. Later changes to the parameter are
    /// not reflected. Instances sort by Name.
    /// </summary>
    public class FiParameter : IComparable
    {
        /// <summary>
        /// Nombre de chiffre après la virgule
        /// </summary>
        const int dPrecision = 3;

        /// <summary>
        /// Parameter Revit
        /// </summary>
        public Parameter Parameter { get; set; }

        /// <summary>
        /// Name.
        /// </summary>
        public String Name { get; set; }

        /// <summary>
        /// ID.
        /// </summary>
        public String ID { get; set; }

        /// <summary>
        /// Object value in internal Revit unit.
        /// </summary>
        public Object ValueRvtUnit { get; set; }

        /// <summary>
        /// Value in projet unit
        /// </summary>
        public String ValueAsString { get; set; }

        /// <summary>
        /// Valeur value in DRALALIA Unit.
        /// </summary>
        public String ValueDralaliaUnit { get; set; }

        /// <summary>
        /// Revit parameter group.
        /// </summary>
        public BuiltInParameterGroup Group { get; set; }

        /// <summary>
        /// Revit Parameter type
        /// </summary>
        public ParameterType Type { get; set; }

        /// <summary>
        /// Revit Storage type.
        /// </summary>
        public StorageType Storage { get; set; }

        /// <summary>
        /// Revit Parameter unit type (for converting in readable parameter value).
        /// </summary>
        public DisplayUnitType Unit { get; set; }

        /// <summary>
        /// Is this is a shared parameter.
        /// </summary>
        public Boolean Shared { get; set; }

        /// <summary>
        /// Is this a readonly parameter.
        /// </summary>
        public Boolean ReadOnly { get; set; }

        /// <summary>
        /// Constructor for FiParameter. Set all parameter values.
        /// </summary>
        public FiParameter(Parameter p)
        {
            Parameter = p;
            Name = p.Definition.Name;
            // Shared parameters are identified by GUID, all others by the BuiltInParameter name of
            // their InternalDefinition.
            ID = p.IsShared ? p.GUID.ToString() : (p.Definition as InternalDefinition).BuiltInParameter.ToString();
            Group = p.Definition.ParameterGroup;
            Type = p.Definition.ParameterType;
            Storage = p.StorageType;

            // DisplayUnitType is only read for unit-bearing types. Otherwise Unit keeps its
            // default enum value.
            if (HasDisplayUnit())
            {
                Unit = p.DisplayUnitType;
            }

            Shared = p.IsShared;
            ReadOnly = p.IsReadOnly;
            // Order matters: GetDralaliaValue reads ValueRvtUnit and ValueAsString, so both must be
            // set before it runs.
            ValueRvtUnit = this.GetParameterValue();
            ValueAsString = p.AsValueString();
            ValueDralaliaUnit = GetDralaliaValue();
        }


        /// <summary>
        /// Strings are returned as stored. Listed double types are converted to metric, rounded to
        /// dPrecision (3) decimals; e.g. a length of 1.0 internal foot gives "304.8" mm. Everything
        /// else falls back to AsValueString text in project units. Convert.ToString uses the
        /// current culture, so the decimal separator can be a comma.
        /// </summary>
        private String GetDralaliaValue()
        {
            // A string parameter with a null value falls through to ValueAsString.
            if ((Storage == StorageType.String) && (null != ValueRvtUnit))
            {
                return ValueRvtUnit.ToString();
            }

            String s = ValueAsString;

            if (Storage == StorageType.Double)
            {
                if (Type == ParameterType.Area)
                {
                    // Double value in square meters.
                    double d = RvtFunctions.ConvertFromInternalRevitUnits(ValueRvtUnit, DisplayUnitType.DUT_SQUARE_METERS, dPrecision);
                    if (!Double.IsNaN(d))
                    {
                        s = Convert.ToString(d);
                    }
                }
                else if (Type == ParameterType.Volume)
                {
                    double d = RvtFunctions.ConvertFromInternalRevitUnits(ValueRvtUnit, DisplayUnitType.DUT_CUBIC_METERS, dPrecision);
                    if (!Double.IsNaN(d))
                    {
                        s = Convert.ToString(d);
                    }
                }
                else if (Type == ParameterType.Length || Type == ParameterType.HVACDuctSize || Type == ParameterType.HVACDuctInsulationThickness || Type == ParameterType.HVACRoughness || Type == ParameterType.HVACDuctLiningThickness || Type == ParameterType.PipeSize || Type == ParameterType.PipingRoughness)
                {
                    double d = RvtFunctions.ConvertFromInternalRevitUnits(ValueRvtUnit, DisplayUnitType.DUT_MILLIMETERS, dPrecision);
                    if (!Double.IsNaN(d))
                    {
                        s = Convert.ToString(d);
                    }
                }
                else if (Type == ParameterType.Angle)
                {
                    // Double value in degrees:
                    double d = RvtFunctions.ConvertFromInternalRevitUnits(ValueRvtUnit, DisplayUnitType.DUT_DECIMAL_DEGREES, dPrecision);
                    if (!Double.IsNaN(d))
                    {
                        s = Convert.ToString(d);
                    }
                }
                else if (Type == ParameterType.PipingPressure || Type == ParameterType.HVACPressure)
                {
                    double d = RvtFunctions.ConvertFromInternalRevitUnits(ValueRvtUnit, DisplayUnitType.DUT_PASCALS, dPrecision);
                    if (!Double.IsNaN(d))
                    {
                        s = Convert.ToString(d);
                    }
                }
                else if (Type == ParameterType.PipingFlow || Type == ParameterType.HVACAirflow)
                {
                    double d = RvtFunctions.ConvertFromInternalRevitUnits(ValueRvtUnit, DisplayUnitType.DUT_CUBIC_METERS_PER_HOUR, dPrecision);
                    if (!Double.IsNaN(d))
                    {
                        s = Convert.ToString(d);
                    }
                }
                else if (Type == ParameterType.HVACVelocity || Type == ParameterType.PipingVelocity)
                {
                    double d = RvtFunctions.ConvertFromInternalRevitUnits(ValueRvtUnit, DisplayUnitType.DUT_METERS_PER_SECOND, dPrecision);
                    if (!Double.IsNaN(d))
                    {
                        s = Convert.ToString(d);
                    }
                }
                else if (Type == ParameterType.HVACFriction || Type == ParameterType.PipingFriction)
                {
                    double d = RvtFunctions.ConvertFromInternalRevitUnits(ValueRvtUnit, DisplayUnitType.DUT_PASCALS_PER_METER, dPrecision);
                    if (!Double.IsNaN(d))
                    {
                        s = Convert.ToString(d);
                    }
                }
            }

            return s;
        }

        /// <summary>
        /// True for the listed base types and for any ParameterType whose enum value exceeds 100.
        /// </summary>
        private Boolean HasDisplayUnit()
        {
            ParameterType t = Parameter.Definition.ParameterType;

            switch (t)
            {
                case ParameterType.Number:
                case ParameterType.Length:
                case ParameterType.Area:
                case ParameterType.Volume:
                case ParameterType.Angle:
                case ParameterType.Force:
                case ParameterType.LinearForce:
                case ParameterType.AreaForce:
                case ParameterType.Moment:
                    return true;
            }
            return 100 < (int)t;
        }

        /// <summary>
        /// Get actual value from parameter.
        /// </summary>
        public Object GetParameterValue()
        {
            // Returns a boxed double, an ElementId, a bool for YesNo (0 is false, any other
            // integer true), an int, a string (possibly null), or the "NONE" marker.
            switch (Storage)
            {
                case StorageType.Double:
                    return Parameter.AsDouble();
                case StorageType.ElementId:
                    return Parameter.AsElementId();
                case StorageType.Integer:
                    if (ParameterType.YesNo == Type)
                    {
                        if (Parameter.AsInteger() == 0)
                        {
                            return false;
                        }
                        else
                        {
                            return true;
                        }
                    }
                    else
                    {
                        return Parameter.AsInteger();
                    }
                case StorageType.String:
                    return Parameter.AsString();
                case StorageType.None: // "Do not have storage type"
                    return "NONE";
                default:
                    return "UNKNOW PARAMETER";
            }
        }

        /// <summary>
        /// "Compare to" interface function.
        /// </summary>
        public int CompareTo(object obj)
        {
            // Orders by Name only, with a culture-sensitive string comparison.
            var p2 = obj as FiParameter;
            return Name.CompareTo(p2.Name);
        }


        /// <summary>
        /// One INI line, e.g. "Largeur=200". A null ValueDralaliaUnit gives "Largeur=".
        /// </summary>
        internal string ToNameValueString()
        {
            return Name + "=" + ValueDralaliaUnit;
        }
    }

    /// <summary>
    /// Two parameters are equal when their "Name=value" text matches. The hash comes from the same
    /// text, so it stays consistent with Equals.
    /// </summary>
    public class FiParameterComparer : System.Collections.Generic.IEqualityComparer<GarsaTia.FiParameter>
    {
        public bool Equals(GarsaTia.FiParameter x, GarsaTia.FiParameter y)
        {

            //Check whether the compared objects reference the same data.
            if (Object.ReferenceEquals(x, y)) return true;

            //Check whether any of the compared objects is null.
            if (x == null || y == null)
                return false;

            //Check whether the objects' properties are equal.
            return x.ToNameValueString() == y.ToNameValueString();
        }

        // If Equals() returns true for a pair of objects 
        // then GetHashCode() must return the same value for these objects.

        public int GetHashCode(GarsaTia.FiParameter obj)
        {
            //Check whether the object is null
            if (Object.ReferenceEquals(obj, null)) return 0;

            return obj.ToNameValueString().GetHashCode();

        }
    }
}
