/*
 * Marker attribute for classes that carries no data and can be applied once per class.
 */
using System;

namespace ALTEVO.Core.Persistence.Annotations;

[AttributeUsage(AttributeTargets.Class, AllowMultiple = false)]
public class ApplicationIsolationAttribute : Attribute
{
}
