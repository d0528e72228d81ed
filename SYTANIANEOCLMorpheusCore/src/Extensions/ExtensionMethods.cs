using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Security.Claims;
using System.Threading.Tasks;
using AutoMapper;
using SYTANIA.NEO.CL.Morpheus.Core.Entities;

namespace SYTANIA.NEO.CL.Morpheus.Core.Extensions
{
    public static class ExtensionMethods
    {
        public async static Task<object> InvokeAsync(this MethodInfo @this, object obj, params object[] parameters)
        {
            // The result is dynamic, so any method whose return value has GetAwaiter works; a
            // method returning a non-awaitable fails at runtime on the await.
            dynamic awaitable = @this.Invoke(obj, parameters);
            await awaitable;
            // Calling GetResult after the await has finished does not block. It yields the task's
            // value, so a method returning a plain Task has no result to give here.
            return awaitable.GetAwaiter().GetResult();
        }

        public static IEnumerable<T?> DeepCopy<T>(
            this IEnumerable<T> source,
            IMapper mapper
            )
            where T : IDeepCopyable
        {
            if (source == null)
            {
                throw new ArgumentNullException(nameof(source));
            }

            // Each item is deep-copied first. The mapper then maps the copies to the target
            // collection type, and ToList runs the lazy Select once rather than on every
            // enumeration.
            return mapper.Map<IEnumerable<T>>(
                source.Select(
                    x => x.DeepCopy(mapper)
                    )
                ).ToList();
        }

        public static List<T?> DeepCopy<T>(
            this List<T> source,
            IMapper mapper
            )
            where T : IDeepCopyable
        {
            if (source == null)
            {
                throw new ArgumentNullException(nameof(source));
            }

            return mapper.Map<List<T>>(
                source.Select(
                    x => x.DeepCopy(mapper)
                    )
                );
        }

        /*
        * <summary>Get Differences between Objects</summary>
        * <remarks>Dev-Flow. Probados diffrerentes formas, no se utilizarón Expression Linq o Reflection<T> por la complejidad de creación dinámica de Objetos genéricos; además que
        * siempre se envían 2 Objetos iguales</remarks>
        * <param name="obj1">Objeto 1</param>
        * <param name="obj2">Objeto 2</param>
        * <returns>List<PropertyInfo></returns>
        ***/
        public static List<PropertyInfo?> GetDifferences(object obj1, object obj2)
        {
            List<PropertyInfo?> propDiff = [];

            // Comparison uses the runtime types, so a base and a derived instance are rejected
            // even when the declared types match.
            if (obj1.GetType() != obj2.GetType())
            {
                throw new ArgumentException("Objects must be of the same type");
            }
            else
            {
                foreach (PropertyInfo? prop in obj1.GetType().GetProperties())
                {
                    // Indexer properties would throw here because no index arguments are passed.
                    var value1 = prop?.GetValue(obj1);
                    var value2 = prop?.GetValue(obj2);

                    // Lists are compared item by item. Any other reference type falls back to
                    // Equals, which for classes without an override means reference identity.
                    if(value1 is IList list1 && value2 is IList list2)
                    {
                        // Compare lists of objects
                        if (!CompareLists(list1, list2))
                        {
                            propDiff.Add(prop);
                        }
                    }

                    else if (!Equals(value1, value2))
                    {
                        propDiff.Add(prop);
                    }
                }
                return propDiff;
            }
        }

        /// <summary>
        /// Order matters: the same items in another order count as different. Nested lists are not
        /// compared recursively.
        /// </summary>
        public static bool CompareLists(IList list1, IList list2)
        {
            // Compare counts first for quick exit
            if (list1.Count != list2.Count)
                return false;

            for (int i = 0; i < list1.Count; i++)
            {
                // Compare each item from the lists
                if (!Equals(list1[i], list2[i]))
                {
                    return false;
                }
            }

            return true;
        }

        /*
        * <Summary>Get Name from Principal Claim</Summary>
        * <remarks>Extrae el nombre del principal revisando Identity.Name, luego ClaimTypes.Name y luego "client_id"</remarks>
        * <param name="ClaimsPrincipal?"><example><em>User</em></example></param>
        * <returns>Name</returns>
        ***/
        public static string? GetNameValueFromPrincipal(this ClaimsPrincipal user)
        {
            // Principal solo tiene nombre si es un User
            if (!string.IsNullOrEmpty(user.Identity!.Name))
            {
                return user.Identity.Name;
            }

            // Si es server, el nombre sera el ClientId
            if (user.FindFirst(ClaimTypes.Name)?.Value is { } name)
            {
                return name;
            }

            // Si no hay ClientId es un token Anonimo
            return user.FindFirst("client_id")?.Value;
        }
    }
}
