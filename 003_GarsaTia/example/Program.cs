/*
 * Builds a model in memory with one duct fitting and its type, then prints what the library makes
 * of it. The output is the fitting's INI section, built from the fitting's own parameters and
 * those of the type it points to, followed by three formatting helpers applied to sample values.
 * The type is added first, and the fitting refers to it through TypeId and through its
 * family-and-type parameter.
 */
using System;
using Autodesk.Revit.DB;
using GarsaTia;

namespace GarsaTia.Example
{
    /// <summary>
    /// Builds a duct fitting and its type over the host API stand-in, then prints the fitting as an
    /// INI section and a few Functions results.
    /// </summary>
    class Program
    {
        static void Main()
        {
            var document = new Document();

            var type = new FamilySymbol { Id = new ElementId(10), Name = "Réduction 300-200", Category = new Category("OST_DuctFitting") };
            type.Parameters.Add(new Parameter(new InternalDefinition("Type", ParameterType.Text, BuiltInParameter.ELEM_TYPE_PARAM), "Réduction"));
            type.Parameters.Add(new Parameter(new InternalDefinition("Matériau", ParameterType.Text), "Acier galvanisé"));
            document.Add(type);

            var fitting = new FamilyInstance { Id = new ElementId(101), Name = "Réduction", Category = new Category("OST_DuctFitting"), TypeId = type.Id };
            fitting.Parameters.Add(new Parameter(new InternalDefinition("Famille et type", ParameterType.Invalid, BuiltInParameter.ELEM_FAMILY_AND_TYPE_PARAM), type.Id));
            // 300 / 304.8 is 300 mm expressed in feet, since one foot is 304.8 mm.
            fitting.Parameters.Add(new Parameter(new ExternalDefinition("Diamètre Φ", ParameterType.HVACDuctSize, new Guid("8d1e2f0a-4c3b-4a5e-9f61-0b7c2d3e4f50")), 300 / 304.8));
            fitting.Parameters.Add(new Parameter(new InternalDefinition("Surface", ParameterType.Area), 2.5));
            // π/4 radians is 45 degrees.
            fitting.Parameters.Add(new Parameter(new InternalDefinition("Angle", ParameterType.Angle), Math.PI / 4));
            fitting.Parameters.Add(new Parameter(new InternalDefinition("Isolée", ParameterType.YesNo), 1));
            fitting.Parameters.Add(new Parameter(new InternalDefinition("Commentaires", ParameterType.Text), "Réseau soufflage"));
            document.Add(fitting);

            Console.Write(new FiElement(fitting.Id, document).ToIniString());
            Console.WriteLine();
            // By the formats the Functions tests expect, one foot prints as 304.8 mm and π/2 as 90
            // degrees.
            Console.WriteLine("MmString(1 ft) = " + Functions.MmString(1));
            Console.WriteLine("AngleString(pi/2) = " + Functions.AngleString(Math.PI / 2));
            Console.WriteLine("RemoveAccent = " + Functions.RemoveAccent("Gaine équipée Φ250 m²"));
        }
    }
}
