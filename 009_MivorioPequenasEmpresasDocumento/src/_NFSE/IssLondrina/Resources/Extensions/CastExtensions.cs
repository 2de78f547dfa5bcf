/*
 * Copies values between two types whose public properties share names, turning objects from one
 * type into another. When the target is an array and the source is an Array, Cast recurses element
 * by element. Otherwise it creates the target and, for each public property of the target, reads
 * the same-named property from the source. A null source gives null.
 */
using System;
using System.Linq;

namespace Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.IssLondrina.Resources.Extensions
{
    public static class CastExtensions
    {
        public static object Cast(object localObject, Type remoteParameterType)
        {
            if (localObject == null)
            {
                return null;
            }
            else
            {
                if (remoteParameterType.IsArray && localObject is Array localArray)
                {
                    var elementType = remoteParameterType.GetElementType();
                    var remoteArray = Array.CreateInstance(elementType, localArray.Length);
                    for (int i = 0; i < localArray.Length; i++)
                    {
                        remoteArray.SetValue(Cast(localArray.GetValue(i), elementType), i);
                    }
                    return remoteArray;
                }

                // For other array types, an array of length 1 of the element type is created, found by
                // removing "[]" from the full name.
                var remoteParameter = remoteParameterType.Name.Contains("[]") ? Array.CreateInstance(remoteParameterType.Assembly.GetType(remoteParameterType.FullName.Substring(0, remoteParameterType.FullName.IndexOf("[]"))), 1) : Activator.CreateInstance(remoteParameterType);

                foreach (var prop in remoteParameterType.GetProperties())
                {
                    // GetProperty returns null when the source has no property of that name, and
                    // the read then throws. The source must therefore have every target property,
                    // with values assignable to it.
                    var value = localObject.GetType().GetProperty(prop.Name).GetValue(localObject, null);
                    prop.SetValue(remoteParameter, value, null);
                }

                return remoteParameter;
            }
        }

        public static T Cast<T>(this object localObject)
        {
            return (T)Cast(localObject, typeof(T));
        }

        public static T[] Cast<T>(this object[] localObjects)
        {
            // Each element goes through the single-object Cast<T>, so a null element becomes the
            // default of T.
            return localObjects.Select(localObject => localObject.Cast<T>()).ToArray();
        }

        public static object[] CastMany(this object[] localObjects, Type[] types)
        {
            // Each element is paired with the type at the index that Array.IndexOf finds for it in
            // the input.
            return localObjects.Select(localObject => Cast(localObject, types[Array.IndexOf(localObjects, localObject)])).ToArray();
        }
    }
}
