/*
 * Builds sorting and property-access expressions from property names given as strings, resolving
 * each name by reflection. TrySortBy turns a name and a direction into a call to Queryable.OrderBy
 * or OrderByDescending. The two GetPropertyExpression methods follow a dotted path and return
 * either an expression tree or a compiled delegate. A name that cannot be resolved is either
 * logged and skipped or raised as an ArgumentException, depending on allowColumnNotFound.
 */
namespace SYTANIA.NEO.CL.Morpheus.Core.Extensions;

using Microsoft.Extensions.Logging;

using System.Linq.Expressions;
using System.Reflection;

public static class SortingLinqExtensions
{
    /// <summary>
    /// Try get sorting column
    /// </summary>
    /// <exception cref="ArgumentException"></exception>
    private static PropertyInfo? TryGetPropertyInfo(ILogger logger, Type objType, string name, bool allowColumnNotFound)
    {
        // The match is case-insensitive, so "createdon" finds CreatedOn; if two properties differ
        // only by case, the first one returned wins.
        PropertyInfo? pi = objType.GetProperties(BindingFlags.Public | BindingFlags.Instance).FirstOrDefault(p => p.Name.Equals(name, StringComparison.InvariantCultureIgnoreCase));

        if (pi is null)
        {
            // When true, the caller gets null and should leave the query or path unchanged; when
            // false, the lookup fails with an exception.
            if (allowColumnNotFound)
            {
                logger.LogError("Sort column: {0} not found in class: {1}.", name, objType.Name);
                return null;
            }
            else
            {
                throw new ArgumentException("Sort column not found.");
            }
        }

        return pi;
    }

    private static LambdaExpression GetOrderExpression(Type objType, PropertyInfo? pi)
    {
        ParameterExpression paramExpression = Expression.Parameter(objType);
        // The caller must pass a resolved property, since pi is dereferenced without a check.
        Expression propertyExpression = Expression.PropertyOrField(paramExpression, pi!.Name);
        return Expression.Lambda(propertyExpression, paramExpression);
    }

    /// <summary>
    /// Gets Try sorted list
    /// </summary>
    public static IQueryable<T> TrySortBy<T>(this IQueryable<T> query, ILogger logger, string name, string sortDirection, bool allowColumnNotFound)
    {

        PropertyInfo? pi = TryGetPropertyInfo(logger, typeof(T), name, allowColumnNotFound);
        if (pi is null)
        {
            // An unknown column returns the query as it came in, so any earlier ordering is kept.
            return query;
        }
        LambdaExpression orderExpression = GetOrderExpression(typeof(T), pi);

        string sortingOrder = GetDirection(sortDirection);

        // Picks the OrderBy or OrderByDescending overload without a comparer and closes it over T
        // and the property type; for example "createdOn" with "desc" calls OrderByDescending<T,
        // DateTime>(query, x => x.CreatedOn).
        var resultExp = typeof(Queryable).GetMethods().FirstOrDefault(
                                    m => m.Name == sortingOrder &&
                                        m.GetParameters().Length == 2 &&
                                        m.IsGenericMethodDefinition &&
                                        m.GetGenericArguments().Length == 2)?
                         .MakeGenericMethod(typeof(T), pi!.PropertyType)
                         .Invoke(null, [query, orderExpression]);

        return (IQueryable<T>)resultExp!;
    }

    public static Expression<Func<T, object>>? GetPropertyExpression<T>(ILogger logger, string propertyName, bool allowColumnNotFound)
    {
        // A path such as "Owner.Name" becomes x => (object)x.Owner.Name; an empty string yields no
        // segments and returns null.
        string[] properties = propertyName.Split('.', StringSplitOptions.RemoveEmptyEntries);

        ParameterExpression param = Expression.Parameter(typeof(T));
        if (properties.Length > 0 && TryGetPropertyInfo(logger, typeof(T), properties[0], allowColumnNotFound) is not null)
        {
            var mExp = Expression.Property(param, properties[0]);
            foreach (var p in properties.Skip(1))
            {
                // If a later segment is unknown and allowed, the walk stops at the last resolved
                // member, so "Owner.Missing" gives x => (object)x.Owner.
                if (TryGetPropertyInfo(logger, mExp.Type, p, allowColumnNotFound) is null) break;
                mExp = Expression.Property(mExp, p);
            }

            // Converting to object boxes value types so the lambda fits Func<T, object>.
            return Expression.Lambda<Func<T, object>>(Expression.Convert(mExp, typeof(object)), param);
        }
        return null;
    }

    public static Func<T, object>? GetPropertyExpressionCompiled<T>(ILogger logger, string propertyName, bool allowColumnNotFound)
    {
        string[] properties = propertyName.Split('.', StringSplitOptions.RemoveEmptyEntries);

        ParameterExpression param = Expression.Parameter(typeof(T));
        if (properties.Length > 0 && TryGetPropertyInfo(logger, typeof(T), properties[0], allowColumnNotFound) is not null)
        {
            var mExp = Expression.Property(param, properties[0]);
            foreach (var p in properties.Skip(1))
            {
                if (TryGetPropertyInfo(logger, mExp.Type, p, allowColumnNotFound) is null) break;
                mExp = Expression.Property(mExp, p);
            }
            var exp = Expression.Lambda<Func<T, object>>(Expression.Convert(mExp, typeof(object)), param);

            // Compiling produces a delegate that runs in memory, not a tree a query provider can
            // translate.
            return exp.Compile();
        }
        return null;
    }

    /// <summary>
    /// Gets Method name from sortDirection flag
    /// </summary>
    private static string GetDirection(string sortDirection)
    {
        // The comparison is exact and case-sensitive, so only "desc" sorts descending; "DESC",
        // null-free empty text or anything else sorts ascending.
        if (sortDirection.Equals("desc"))
        {
            return nameof(Queryable.OrderByDescending);
        }

        return nameof(Queryable.OrderBy);
    }
}
