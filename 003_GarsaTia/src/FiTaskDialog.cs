using Autodesk.Revit.UI;
using System.Windows;
using System;

namespace GarsaTia
{
    /// <summary>
    /// Classe permettant d'afficher des messages d'erreurs a l'utilisateur
    /// </summary>
    public class FiTaskDialog
    {
        /// <summary>
        /// Affiche un message a l'utilisateur
        /// </summary>
        /// <param name="sMessage"></param>
        public static void Show(string sMessage, string idLog = "")
        {
            // The override comes from the process environment variable "NewTitle". When it is
            // unset or empty, "Dralalia-BiM" is shown.
            string sNewTitle = GetNewTitle();
            var dialog = new TaskDialog("Dralalia-BiM");
            if (!string.IsNullOrEmpty(idLog))
            {
                dialog.FooterText = dialog.FooterText + "   Log=" + idLog;
            }
            dialog.MainInstruction = "Dralalia-BiM";

            if (!string.IsNullOrEmpty(sNewTitle))
            {
                dialog.MainInstruction = sNewTitle;
                dialog.Title = sNewTitle;
            }

            // Stops Revit from prefixing the title with the add-in name.
            dialog.TitleAutoPrefix = false;
            dialog.MainContent = sMessage;
            dialog.Show();
        }


        /// <summary>
        /// Process-wide, so it affects every later dialog. Passing null or an empty string removes
        /// the variable.
        /// </summary>
        public static void SetNewTitle(string sNewValue)
        {
            Environment.SetEnvironmentVariable("NewTitle", sNewValue);
        }


        private static string GetNewTitle()
        {
            return Environment.GetEnvironmentVariable("NewTitle");
        }
    }
}
