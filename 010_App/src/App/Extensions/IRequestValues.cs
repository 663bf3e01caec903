/*
 * Reads values by key from the query string, form, cookies, session, server variables and route.
 * Converts objects to display, encoded, safe or trimmed strings, and encodes or decodes text.
 */
using System.Collections.Generic;
using App.Extensions;

namespace App.Extensions
{
    interface IRequestValues
    {
        string DefaultValue { get; set; }
        string GetQueryValue(string key);
        string GetFormValue(string key);
        string ToDisplayString(object value);
        string GetEncodedValue(string text);
        string GetDecodedValue(string text);
        string ToEncodedString(object value);
        string GetCookieValue(string key);
        string ToSafeString(object value);
        string GetSessionValue(string key);
        string ToTrimmedString(object value);
        string GetServerValue(string key);
        string GetRouteValue(string key);
        /// <summary>
        /// The generic readers accept only reference types, and both take replace and xmlNodeRename
        /// flags that default to true.
        /// </summary>
        T GetRequiredValue<T>(string key, bool replace = true, bool xmlNodeRename = true) where T : class;
        List<T> GetValueList<T>(string key, bool replace = true, bool xmlNodeRename = true) where T : class;
    }
}
