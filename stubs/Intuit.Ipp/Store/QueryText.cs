// Stand-in for the online company behind the IPP .NET SDK v3: its query language (Select * | count(*) From X [Where ... And ...] [OrderBy ...] [StartPosition n] [MaxResults m]).
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Reflection;
using System.Text.RegularExpressions;
using Intuit.Ipp.Data;

namespace Intuit.Ipp.Store
{
    internal sealed class QueryText
    {
        private static readonly Regex Token = new Regex(@"\G\s*('(?:\\.|[^'\\])*'|<=|>=|<>|!=|=|<|>|\(|\)|,|\*|[^\s=<>!(),'*]+)");

        private readonly List<Condition> conditions = new List<Condition>();
        private readonly List<KeyValuePair<PropertyInfo[], bool>> order = new List<KeyValuePair<PropertyInfo[], bool>>();
        private List<string> tokens;
        private int at;
        private int start = 1;
        private int max = 100;

        internal Type EntityType { get; private set; }

        internal bool IsCount { get; private set; }

        internal static QueryText Parse(string text)
        {
            var query = new QueryText { tokens = new List<string>() };
            int position = 0;
            for (Match match = Token.Match(text ?? ""); match.Success; match = match.NextMatch())
            {
                query.tokens.Add(match.Groups[1].Value);
                position = match.Index + match.Length;
            }
            if ((text ?? "").Substring(position).Trim().Length > 0)
            {
                throw Fail("QueryParserError: Encountered an unclosed or unexpected text at: " + text.Substring(position).Trim());
            }
            query.Read();
            return query;
        }

        private static Intuit.Ipp.Exception.IdsException Fail(string detail)
        {
            return RealmStore.Error("4000", "Error parsing query", detail);
        }

        private string Next()
        {
            if (at >= tokens.Count)
            {
                throw Fail("QueryParserError: Encountered <EOF> where more was expected.");
            }
            return tokens[at++];
        }

        private bool Is(string word)
        {
            return at < tokens.Count && string.Equals(tokens[at], word, StringComparison.OrdinalIgnoreCase);
        }

        private void Expect(string word)
        {
            string token = Next();
            if (!string.Equals(token, word, StringComparison.OrdinalIgnoreCase))
            {
                throw Fail("QueryParserError: Encountered \"" + token + "\" where \"" + word + "\" was expected.");
            }
        }

        private void Read()
        {
            Expect("select");
            // The service answers a count query with a total and no entities; here a count query
            // still yields its matching entities.
            IsCount = Is("count");
            // Any field list after select is skipped, so whole entities come back, where the
            // service fills in only the fields named.
            while (!Is("from"))
            {
                Next();
            }
            Expect("from");
            string entity = Next();
            Type type;
            if (!RealmStore.EntityTypes.TryGetValue(entity, out type))
            {
                throw Fail("QueryParserError: Invalid entity name: " + entity);
            }
            EntityType = type;
            bool where = false;
            while (at < tokens.Count)
            {
                string word = Next().ToLowerInvariant();
                if ((word == "where" && !where) || (word == "and" && where))
                {
                    where = true;
                    conditions.Add(ReadCondition());
                }
                else if (word == "orderby" || (word == "order" && Is("by")))
                {
                    if (word == "order")
                    {
                        Next();
                    }
                    do
                    {
                        PropertyInfo[] path = Path(Next());
                        bool descending = Is("desc");
                        if (Is("asc") || Is("desc"))
                        {
                            Next();
                        }
                        order.Add(new KeyValuePair<PropertyInfo[], bool>(path, descending));
                    }
                    while (Is(",") && Next() == ",");
                }
                else if (word == "startposition" || word == "maxresults")
                {
                    if (Is("="))
                    {
                        Next();
                    }
                    string number = Next();
                    int value;
                    if (!int.TryParse(number, NumberStyles.Integer, CultureInfo.InvariantCulture, out value))
                    {
                        throw Fail("QueryParserError: Encountered \"" + number + "\" where a number was expected after " + word + ".");
                    }
                    if (word == "startposition")
                    {
                        start = Math.Max(1, value);
                    }
                    else
                    {
                        max = Math.Max(1, Math.Min(1000, value));
                    }
                }
                else
                {
                    throw Fail("QueryParserError: Encountered \"" + word + "\" at position " + at + ".");
                }
            }
            // Name lists answer only their active entries unless the query asks about Active.
            PropertyInfo active = EntityType.GetProperty("Active");
            if (active != null && active.PropertyType == typeof(bool) && !conditions.Any(c => c.Path[0] == active))
            {
                conditions.Add(new Condition { Path = new[] { active }, Operator = "=", Values = new List<string> { "true" } });
            }
        }

        private Condition ReadCondition()
        {
            var condition = new Condition { Path = Path(Next()), Operator = Next().ToLowerInvariant(), Values = new List<string>() };
            if (condition.Operator == "in")
            {
                Expect("(");
                do
                {
                    condition.Values.Add(Literal(Next()));
                }
                while (Next() == ",");
            }
            else if (new[] { "=", "<", ">", "<=", ">=", "<>", "!=", "like" }.Contains(condition.Operator))
            {
                condition.Values.Add(Literal(Next()));
            }
            else
            {
                throw Fail("QueryParserError: Encountered \"" + condition.Operator + "\" where an operator was expected.");
            }
            return condition;
        }

        private static string Literal(string token)
        {
            return token.StartsWith("'") ? Regex.Replace(token.Substring(1, token.Length - 2), @"\\(.)", "$1") : token;
        }

        private PropertyInfo[] Path(string field)
        {
            var path = new List<PropertyInfo>();
            Type type = EntityType;
            foreach (string part in field.Split('.'))
            {
                PropertyInfo property = type.GetProperty(part, BindingFlags.Public | BindingFlags.Instance | BindingFlags.IgnoreCase);
                if (property == null)
                {
                    throw RealmStore.Error("4001", "Invalid query", "QueryValidationError: property '" + field + "' is not queryable for " + EntityType.Name + ".");
                }
                path.Add(property);
                type = property.PropertyType;
            }
            return path.ToArray();
        }

        private static object Value(object entity, PropertyInfo[] path)
        {
            object value = entity;
            foreach (PropertyInfo property in path)
            {
                value = value == null ? null : property.GetValue(value, null);
            }
            var reference = value as ReferenceType;
            return reference != null ? reference.Value : value;
        }

        // The matching entities, in Id order unless ordered otherwise, paged by StartPosition/MaxResults (a count query answers all of them).
        internal IEnumerable<IntuitEntity> Run(IEnumerable<IntuitEntity> source)
        {
            IEnumerable<IntuitEntity> rows = source.Where(e => conditions.All(c => c.Test(Value(e, c.Path))));
            IOrderedEnumerable<IntuitEntity> sorted = rows.OrderBy(e => 0);
            foreach (KeyValuePair<PropertyInfo[], bool> key in order)
            {
                PropertyInfo[] path = key.Key;
                sorted = key.Value ? sorted.ThenByDescending(e => Value(e, path), Ordering.Instance) : sorted.ThenBy(e => Value(e, path), Ordering.Instance);
            }
            rows = sorted.ThenBy(e => e.Id, Ordering.Instance);
            return IsCount ? rows : rows.Skip(start - 1).Take(max);
        }

        // Compares a stored value with a query literal by the value's type; null when they can't be compared.
        private static int? Compare(object actual, string literal)
        {
            if (actual == null)
            {
                return null;
            }
            if (actual is string)
            {
                long a, b;
                if (long.TryParse((string)actual, NumberStyles.Integer, CultureInfo.InvariantCulture, out a) && long.TryParse(literal, NumberStyles.Integer, CultureInfo.InvariantCulture, out b))
                {
                    return a.CompareTo(b);
                }
                return string.Compare((string)actual, literal, StringComparison.OrdinalIgnoreCase);
            }
            if (actual is DateTime)
            {
                DateTime value;
                if (!DateTime.TryParse(literal, CultureInfo.InvariantCulture, DateTimeStyles.AssumeLocal | DateTimeStyles.AdjustToUniversal, out value))
                {
                    return null;
                }
                return literal.Length <= 10 ? ((DateTime)actual).Date.CompareTo(DateTime.Parse(literal, CultureInfo.InvariantCulture).Date)
                    : ((DateTime)actual).ToUniversalTime().CompareTo(value);
            }
            if (actual is bool)
            {
                bool value;
                return bool.TryParse(literal, out value) ? ((bool)actual).CompareTo(value) : (int?)null;
            }
            if (actual is Enum)
            {
                try
                {
                    return Convert.ToInt64(actual).CompareTo(Convert.ToInt64(Enum.Parse(actual.GetType(), literal, true)));
                }
                catch (ArgumentException)
                {
                    return string.Compare(actual.ToString(), literal, StringComparison.OrdinalIgnoreCase);
                }
            }
            decimal number;
            if (actual is IConvertible && decimal.TryParse(literal, NumberStyles.Any, CultureInfo.InvariantCulture, out number))
            {
                return Convert.ToDecimal(actual, CultureInfo.InvariantCulture).CompareTo(number);
            }
            return string.Compare(actual.ToString(), literal, StringComparison.OrdinalIgnoreCase);
        }

        private sealed class Condition
        {
            internal PropertyInfo[] Path;
            internal string Operator;
            internal List<string> Values;

            internal bool Test(object actual)
            {
                if (Operator == "like")
                {
                    string pattern = "^" + Regex.Escape(Values[0]).Replace("%", ".*").Replace("_", ".") + "$";
                    return actual != null && Regex.IsMatch(Convert.ToString(actual, CultureInfo.InvariantCulture), pattern, RegexOptions.IgnoreCase | RegexOptions.Singleline);
                }
                if (Operator == "in")
                {
                    return Values.Any(v => Compare(actual, v) == 0);
                }
                int? result = Compare(actual, Values[0]);
                switch (Operator)
                {
                    case "=": return result == 0;
                    case "<": return result < 0;
                    case ">": return result > 0;
                    case "<=": return result <= 0;
                    case ">=": return result >= 0;
                    default: return result != null && result != 0;
                }
            }
        }

        // Orders stored values: numbers (and numeric Ids) by value, text without case, nulls first.
        private sealed class Ordering : IComparer<object>
        {
            internal static readonly Ordering Instance = new Ordering();

            public int Compare(object x, object y)
            {
                if (x == null || y == null)
                {
                    return x == null ? (y == null ? 0 : -1) : 1;
                }
                if (x is string && y is string)
                {
                    return QueryText.Compare(x, (string)y) ?? 0;
                }
                return Comparer.Default.Compare(x, y);
            }
        }
    }
}
