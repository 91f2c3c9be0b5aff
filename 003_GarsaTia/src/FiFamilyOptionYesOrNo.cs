/*
 * Family-load options that ask the user, through a Yes/No message box, whether to replace a family
 * already in the project. Shared families are always taken from the family being loaded, with
 * values overwritten and no prompt.
 */
using System.Windows.Forms;
using Autodesk.Revit.DB;

namespace GarsaTia
{
    public class FiFamilyOptionYesOrNo : IFamilyLoadOptions
    {
        /// <summary>
        /// Cette option demande à l'utilisateur de choisir entre remplacer ou pas la famille existante
        /// </summary>
        public bool OnFamilyFound(bool familyInUse,
          out bool overwriteParameterValues)
        {
            // Yes returns true and overwrites the parameter values. No returns false, so this
            // family is not reloaded and overwriteParameterValues is false.
            if (MessageBox.Show("Vous essayez de charger une famille qui existe déjà dans ce projet, voulez vous remplacer la version existante ?", "Dralalia ", MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.Yes)
            {
                overwriteParameterValues = true;
                return (overwriteParameterValues);
            }
            else
            {
                overwriteParameterValues = false;
                return (overwriteParameterValues);
            }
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
