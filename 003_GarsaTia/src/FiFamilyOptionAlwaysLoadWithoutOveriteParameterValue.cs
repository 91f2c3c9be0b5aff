/*
 * Family-load options that always continue loading a family already in the project but keep the
 * project's current parameter values. For a shared family, the copy from the family being loaded
 * is used, again without overwriting values.
 */
using Autodesk.Revit.DB;

namespace GarsaTia
{
    public class FiFamilyOptionAlwaysLoadWithoutOveriteParameterValue : IFamilyLoadOptions
    {
        /// <summary>
        /// Cette option surcharge toujours la famille sans surcharger les paramètres
        /// </summary>
        public bool OnFamilyFound(bool familyInUse, out bool overwriteParameterValues)
        {
            overwriteParameterValues = false;
            return true;
        }

        public bool OnSharedFamilyFound(Family sharedFamily,
          bool familyInUse, out Autodesk.Revit.DB.FamilySource source, out bool overwriteParameterValues)
        {
            source = FamilySource.Family;
            overwriteParameterValues = false;
            return true;
        }

    }
}
