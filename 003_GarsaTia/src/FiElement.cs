/*
 * Wraps one Revit element with its document and collects its parameters as FiParameter lists.
 * Given only an id, the constructor looks the element up once and keeps it. GetAllParameters
 * merges instance parameters, type parameters and the type-name parameter, sorts them by name and
 * drops entries whose "Name=Value" text repeats. ToIniString turns that merged list into an
 * INI-style section.
 */
using System.Collections.Generic;
using System.Linq;
using Autodesk.Revit.DB;
using System;
using System.Text;

namespace GarsaTia
{
    /// <summary>
    /// Classe représentant un objet Revit
    /// </summary>
    public class FiElement
    {

        /// <summary>
        /// Element object Revit
        /// </summary>
        Element m_element;
        /// <summary>
        /// ID de l'objet revit.
        /// </summary>
        ElementId m_elementId;
        /// <summary>
        /// Document revit
        /// </summary>
        Document m_document;


        /// <summary>
        /// Initialisation de la classe Fielement
        /// </summary>
        /// <param name="element">Objet Revit</param>
        /// <param name="doc">Document</param>
        public FiElement(Element element, Document doc)
        {
            m_document = doc;
            m_element = element;
            m_elementId = element.Id;
        }

        /// <summary>
        /// Initialisation de la classe Fielement
        /// </summary>
        /// <param name="elementid">ID Objet Revit</param>
        /// <param name="doc">Document</param>
        public FiElement(ElementId elementid, Document doc)
        {
            m_elementId = elementid;
            m_document = doc;
            // The id must belong to doc, because every method below reads the element fetched
            // here.
            m_element = doc.GetElement(m_elementId);
        }



        #region Method
        /// <summary>
        /// Récupère les paramètres de l'élément
        /// </summary>
        /// <returns></returns>
        public List<FiParameter> GetParametersOccurence()
        {
            // Builds one FiParameter for each entry in the element's instance parameter set.
            return m_element.Parameters.Cast<Parameter>().Select(p => new FiParameter(p)).ToList();
        }

        /// <summary>
        /// Récupère les paramétres type de l'objet Revit
        /// </summary>
        /// <returns>Liste paramètre</returns>
        public List<FiParameter> GetParameterType()
        {
            Element eType = null;
            eType = m_document.GetElement(m_element.GetTypeId());

            // When GetElement finds no type element, the method returns null rather than an empty
            // list.
            if (null != eType)
            {
                return eType.Parameters.Cast<Parameter>().Select(p => new FiParameter(p)).ToList();
            }

            return null;
        }

        public List<FiParameter> GetOtherParameters()
        {
            List<FiParameter> fiOtherParams = new List<FiParameter>();
            Parameter eTypeParameter = null;
            // Follows the family-and-type parameter's element id to that element and takes its
            // type-name parameter. If any step yields null the list stays empty; otherwise it
            // holds exactly one entry.
            eTypeParameter = m_element.get_Parameter(BuiltInParameter.ELEM_FAMILY_AND_TYPE_PARAM);
            if (null != eTypeParameter)
            {
                var idtypesymbol = eTypeParameter.AsElementId();
                if (idtypesymbol != null)
                {
                    Element e = null;
                    e = m_document.GetElement(idtypesymbol);
                    if (null != e)
                    {
                        Parameter comments_parameter = null;
                        comments_parameter = e.get_Parameter(BuiltInParameter.ELEM_TYPE_PARAM);
                        if (null != comments_parameter)
                        {
                            fiOtherParams.Add(new FiParameter(comments_parameter));
                        }
                    }

                }
            }
            return fiOtherParams;
        }

        /// <summary>
        /// Récupère tous les paramètres de l'objet Revit
        /// </summary>
        /// <returns>Liste des paramètres</returns>
        public List<FiParameter> GetAllParameters()
        {
            List<FiParameter> fiAllParameters = new List<FiParameter>();
            fiAllParameters.AddRange(GetParametersOccurence());
            // GetParameterType can return null, so an empty list stands in for it.
            fiAllParameters.AddRange(this.GetParameterType() ?? new List<FiParameter>());
            fiAllParameters.AddRange(this.GetOtherParameters());

            // Sort orders the list by Name through FiParameter.CompareTo.
            fiAllParameters.Sort();
            // Distinct compares the "Name=Value" text and keeps the first of each. So "Width=200"
            // on both the instance and the type appears once, while "Width=200" and "Width=300"
            // both stay.
            return fiAllParameters.Distinct(new FiParameterComparer()).ToList();
        }


        public string ToIniString()
        {
            var sb = new StringBuilder();
            // For element 4521 in category Walls named Generic, this gives "[Element 4521]",
            // "Unique Id =4521" and "Nom=Walls-Generic", then one line per parameter.
            sb.AppendLine("[Element " + m_element.Id.IntegerValue + "]");
            sb.AppendLine(String.Format("Unique Id ={0}", m_element.Id.IntegerValue));
            sb.AppendLine("Nom=" + m_element.Category.Name + "-" + m_element.Name);
            foreach (FiParameter fiParameter in GetAllParameters())
            {
                sb.AppendLine(fiParameter.ToNameValueString());
            }
            // The whole text, headers included, passes through Functions.RemoveAccent before it is
            // returned.
            return Functions.RemoveAccent(sb.ToString());
        }
        #endregion


    }
}
