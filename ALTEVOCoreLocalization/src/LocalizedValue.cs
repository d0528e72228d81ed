namespace ALTEVO.Core.Localization;

/// <summary>
/// A value given in several languages, one item per locale (e.g. "cs-CZ", "en-US").
/// </summary>
public class LocalizedValue<T>
{
    public LocalizedValue()
    {
        Values = new List<LocalizedValueItem<T>>();
    }

    public LocalizedValue(params (string locale, T value)[] items)
    {
        Values = items.Select(i => new LocalizedValueItem<T> { Locale = i.locale, Value = i.value }).ToList();
    }

    public List<LocalizedValueItem<T>> Values { get; set; }

    /// <summary>
    /// The value of the locale; without one, the value of the fallback locale; without that,
    /// the fallback value.
    /// </summary>
    public T Translate(string locale, T fallbackValue, string fallbackLocale)
    {
        var item = Values?.FirstOrDefault(v => string.Equals(v.Locale, locale, StringComparison.OrdinalIgnoreCase))
            ?? Values?.FirstOrDefault(v => string.Equals(v.Locale, fallbackLocale, StringComparison.OrdinalIgnoreCase));
        return item != null ? item.Value : fallbackValue;
    }
}

public class LocalizedValueItem<T>
{
    public string Locale { get; set; }

    public T Value { get; set; }
}
