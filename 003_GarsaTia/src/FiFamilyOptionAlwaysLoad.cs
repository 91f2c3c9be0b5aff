/*
 * Family-load options that always let Revit continue loading a family already in the project and
 * replace its existing parameter values. For a shared family, the copy from the family being
 * loaded is used, also with values overwritten.
 */
using Autodesk.Revit.DB;

namespace GarsaTia
{
    public class FiFamilyOptionAlwaysLoad : IFamilyLoadOptions
    {
        /// <summary>
        /// Cette option surcharge toujours la famille 
        /// </summary>
        public bool OnFamilyFound(bool familyInUse,
          out bool overwriteParameterValues)
        {
            overwriteParameterValues = true;
            return (overwriteParameterValues);
        }

        public bool OnSharedFamilyFound(Family sharedFamily,
          bool familyInUse, out FamilySource source, out bool overwriteParameterValues)
        {
            source = FamilySource.Family;
            overwriteParameterValues = true;
            return true;
        }
    }
}
