/*
 * Compares two objects of the same type property by property and reports each public instance
 * property whose values differ. Each report is tagged with the object's id and, for four known
 * type names, a display name. Empty strings and empty Guids count as null, and enumerable
 * non-string values are compared element by element.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;


namespace Syveza.BFOnline.Library
{
    internal static class Audit
    {
        public static List<Difference> GetDifferences<T>(this T currentObject, T changedObject)
        {
            List<Difference> result = new List<Difference>();

            var fields = currentObject.GetType().GetFields(BindingFlags.NonPublic | BindingFlags.Instance);
            var properties = currentObject.GetType().GetProperties(BindingFlags.Instance | BindingFlags.Public);
            // The first public property whose name contains ID, in any case, supplies the id; its
            // value's text must parse as a Guid because it is passed to new Guid.
            PropertyInfo guidProp = properties.Where(x => x.Name.ToUpper().Contains("ID")).FirstOrDefault();
            PropertyInfo nameProp = null;
            string objName = currentObject.GetType().FullName;
            // Only these four full type names get a reference name; for any other type
            // referenceName stays null.
            if (objName == "Syveza.BFOnline.Library.DTO.CompanyUser")
                nameProp = properties.Where(x => x.Name.ToUpper().Contains("DISPLAYNAME")).FirstOrDefault();
            else if (objName == "Syveza.Entities.User")
                nameProp = properties.Where(x => x.Name.ToUpper().Contains("DISPLAYNAME")).FirstOrDefault();
            else if (objName == "Syveza.Entities.StepflowProfile")
                nameProp = properties.Where(x => x.Name.ToUpper().Contains("NAME")).FirstOrDefault();
            else if (objName == "Syveza.Entities.Usergroup")
                nameProp = properties.Where(x => x.Name.ToUpper().Contains("NAME")).FirstOrDefault();

            foreach (var prop in properties)
            {
                Difference item = new Difference();
                if (guidProp != null)
                {
                    // The current object's id wins; the changed object's id is used only when the
                    // current one is Guid.Empty, and objectId stays null when both are empty.
                    if (new Guid(guidProp.GetValue(currentObject).ToString()) != Guid.Empty)
                        item.objectId = new Guid(guidProp.GetValue(currentObject).ToString());
                    else if (new Guid(guidProp.GetValue(changedObject).ToString()) != Guid.Empty)
                        item.objectId = new Guid(guidProp.GetValue(changedObject).ToString());
                }

                if (nameProp != null)
                {
                    if (nameProp.GetValue(currentObject).ToString() != "" && nameProp.GetValue(currentObject).ToString() != "")
                    {
                        item.referenceName = nameProp.GetValue(currentObject).ToString();
                    }
                    
                }

                item.Prop = formatPropertyName(prop.Name);
                item.ValA = prop.GetValue(currentObject);
                // Normalizing here makes an empty string on one side equal to null on the other,
                // e.g. ValA "" and ValB null produce no Difference.
                if (item.ValA != null && (item.ValA.ToString() == Guid.Empty.ToString() || item.ValA.ToString() == "")) item.ValA = null;
                item.ValB = prop.GetValue(changedObject);
                if (item.ValB != null && (item.ValB.ToString() == Guid.Empty.ToString() || item.ValB.ToString() == "")) item.ValB = null;
                if (!valuesEqual(item.ValA, item.ValB)) result.Add(item);

            }

            return result;

        }

        private static string formatPropertyName(string property)
        {
            string prop = property.Substring(0, 1);
            if (prop == "_")
                return property.Substring(1);
            else
                return property;
        }

        /// <summary>
        /// Example: ValA {1,2} and a separate list ValB {1,2} are equal by SequenceEqual; a list
        /// against null falls through to Object.Equals and differs. Strings skip the element
        /// comparison.
        /// </summary>
        private static bool valuesEqual(object a, object b)
        {
            var listA = a as System.Collections.IEnumerable;
            var listB = b as System.Collections.IEnumerable;
            if (listA != null && listB != null && !(a is string))
                return listA.Cast<object>().SequenceEqual(listB.Cast<object>());
            return Object.Equals(a, b);
        }


    }

    /// <summary>
    /// One changed property: ValA comes from currentObject, ValB from changedObject, and Prop is
    /// the name without a leading underscore.
    /// </summary>
    public class Difference
    {
        public Guid? objectId { get; set; }
        public string referenceName { get; set; }
        public string Prop { get; set; }
        public object ValA { get; set; }
        public object ValB { get; set; }

    }

}
