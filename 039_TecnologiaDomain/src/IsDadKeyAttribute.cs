/*
 * Marker attribute with no members; any meaning it has comes from the code that reads it.
 */
using System;

namespace Tecnologia.Domain
{
    public class IsDadKeyAttribute : Attribute
    {
    }
}
