/*
 * Checks how FiElement and FiParameter turn host elements and parameters into text. A shared model
 * holds a duct fitting and its type. The INI tests read the fitting's own parameters, plus those
 * of its type when TypeId links them. They expect names and values without accents, sorted, listed
 * once and with lengths in millimetres. The parameter tests cover how an ID is chosen, the
 * conversion of each measured kind to metric, and the reading of yes/no and text values.
 */
using System;
using Autodesk.Revit.DB;
using Xunit;

namespace GarsaTia.Tests
{
    public class ElementTests
    {
        static readonly Guid SharedGuid = new Guid("8d1e2f0a-4c3b-4a5e-9f61-0b7c2d3e4f50");

        /// <summary>
        /// Wraps an internal definition; without builtIn the parameter is not built-in, so its ID
        /// comes out as INVALID.
        /// </summary>
        static Parameter Make(string name, ParameterType type, object value, BuiltInParameter builtIn = BuiltInParameter.INVALID)
        {
            return new Parameter(new InternalDefinition(name, type, builtIn), value);
        }

        // A fitting whose type is both its type id and its ELEM_FAMILY_AND_TYPE_PARAM.
        static Document Model(bool withTypeId)
        {
            var document = new Document();
            var type = new FamilySymbol { Id = new ElementId(10), Name = "Réduction", Category = new Category("OST_DuctFitting") };
            type.Parameters.Add(Make("Type", ParameterType.Text, "Réduction", BuiltInParameter.ELEM_TYPE_PARAM));
            type.Parameters.Add(Make("Matériau", ParameterType.Text, "Acier"));
            document.Add(type);
            var fitting = new FamilyInstance { Id = new ElementId(101), Name = "Réduction", Category = new Category("OST_DuctFitting") };
            // Without TypeId the fitting still names its type through the family-and-type
            // parameter, but the type's own parameters, such as Matériau, are not reached.
            if (withTypeId)
                fitting.TypeId = type.Id;
            fitting.Parameters.Add(Make("Famille et type", ParameterType.Invalid, type.Id, BuiltInParameter.ELEM_FAMILY_AND_TYPE_PARAM));
            fitting.Parameters.Add(new Parameter(new ExternalDefinition("Longueur", ParameterType.Length, SharedGuid), 0.5));
            fitting.Parameters.Add(Make("Commentaires", ParameterType.Text, "Réseau"));
            // This second, identical Commentaires parameter checks that the INI lists it only
            // once.
            fitting.Parameters.Add(Make("Commentaires", ParameterType.Text, "Réseau"));
            document.Add(fitting);
            return document;
        }

        [Fact]
        public void ToIniString_ListsInstanceTypeAndOtherParametersSortedOnceInMillimetres()
        {
            string ini = new FiElement(new ElementId(101), Model(true)).ToIniString();

            // After the header lines the entries are sorted by name; Longueur is 0.5 ft × 304.8 =
            // 152.4 mm, and the family-and-type parameter prints the type's id, 10.
            Assert.Equal(string.Join(Environment.NewLine,
                "[Element 101]", "Unique Id =101", "Nom=OST_DuctFitting-Reduction",
                "Commentaires=Reseau", "Famille et type=10", "Longueur=152.4", "Materiau=Acier", "Type=Reduction", ""), ini);
        }

        [Fact]
        public void ToIniString_WithoutTypeId_KeepsTheTypeNameFromTheFamilyAndTypeParameter()
        {
            string ini = new FiElement(new ElementId(101), Model(false)).ToIniString();

            Assert.Contains("Type=Reduction", ini);
            // Matériau lives only on the type, so it is missing when the fitting has no TypeId.
            Assert.DoesNotContain("Materiau", ini);
        }

        [Fact]
        public void FiParameter_IdIsTheGuidOfASharedParameterAndTheBuiltInNameOtherwise()
        {
            var document = Model(true);
            var fitting = document.GetElement(new ElementId(101));

            Assert.Equal(SharedGuid.ToString(), new FiParameter(fitting.get_Parameter("Longueur")).ID);
            Assert.Equal("ELEM_FAMILY_AND_TYPE_PARAM", new FiParameter(fitting.get_Parameter(BuiltInParameter.ELEM_FAMILY_AND_TYPE_PARAM)).ID);
            // Commentaires is neither shared nor built-in, so its ID falls back to the name of
            // BuiltInParameter.INVALID.
            Assert.Equal("INVALID", new FiParameter(fitting.get_Parameter("Commentaires")).ID);
        }

        /// <summary>
        /// Expected values are metric and rounded to three decimals: for example, 1 ft² = 0.0929 m²
        /// gives 0.093, and π radians gives 180.
        /// </summary>
        [Theory]
        [InlineData(ParameterType.Length, 1.0, 304.8)]
        [InlineData(ParameterType.Area, 1.0, 0.093)]
        [InlineData(ParameterType.Volume, 1.0, 0.028)]
        [InlineData(ParameterType.Angle, Math.PI, 180.0)]
        [InlineData(ParameterType.HVACPressure, 1.0, 3.281)]
        [InlineData(ParameterType.PipingFlow, 1.0, 101.941)]
        [InlineData(ParameterType.HVACVelocity, 1.0, 0.305)]
        [InlineData(ParameterType.PipingFriction, 1.0, 10.764)]
        public void FiParameter_ConvertsEachUnitFamilyToMetric(ParameterType type, double internalValue, double metric)
        {
            var parameter = new FiParameter(Make("p", type, internalValue));

            Assert.Equal(metric, double.Parse(parameter.ValueDralaliaUnit));
        }

        [Fact]
        public void FiParameter_ReadsYesNoAsBoolAndStringAsStored()
        {
            Assert.Equal(true, new FiParameter(Make("Isolée", ParameterType.YesNo, 1)).ValueRvtUnit);
            Assert.Equal(false, new FiParameter(Make("Isolée", ParameterType.YesNo, 0)).ValueRvtUnit);
            // Accents stay in the parameter value; they are removed only in the INI output.
            Assert.Equal("Réseau é", new FiParameter(Make("Note", ParameterType.Text, "Réseau é")).ValueDralaliaUnit);
        }
    }
}
