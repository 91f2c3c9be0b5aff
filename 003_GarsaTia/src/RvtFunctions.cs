using System;
using Autodesk.Revit.DB;

namespace GarsaTia
{
    public class RvtFunctions
    {
        /// <summary>
        /// A double in the host's internal units, converted to unit and rounded to precision
        /// decimals; NaN when value is not a double.
        /// </summary>
        public static double ConvertFromInternalRevitUnits(object value, DisplayUnitType unit, int precision)
        {
            if (!(value is double dValue))
                return double.NaN;
            return Math.Round(UnitUtils.ConvertFromInternalUnits(dValue, unit), precision);
        }
    }
}
