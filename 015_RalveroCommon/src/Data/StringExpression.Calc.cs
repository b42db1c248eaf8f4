/*
 * Evaluates formula strings that mix positional placeholders such as {0}, bracketed helper
 * functions such as Sum[...] or If[...], and DataTable.Compute expression syntax. Calc finds the
 * innermost helper call, computes it in C#, splices the result back into the text and recurses
 * until no helper remains. The remaining text is then filled with the arguments by string.Format
 * and evaluated by one shared DataTable. Helpers whose result cannot be written as plain numeric
 * text append it to the argument list and splice in a new {n} placeholder, so that list grows
 * during one evaluation. CalcByDictionary rewrites named placeholders into positional ones before
 * taking the same path.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Globalization;
using System.Linq;
using System.Text.RegularExpressions;
using JetBrains.Annotations;

namespace Ralvero.Common.Data {
    internal static class StringExpression {
        /// <summary>
        /// Each dictionary entry gets the position it has in keyValues.ToList(), and argsList holds
        /// the values in that same order. The replacements rewrite {key} and {key: into {i} and
        /// {i:, so format specifiers survive. For example, {"a":2,"b":3} with "{a}*{b:N2}" becomes
        /// "{0}*{1:N2}" with args [2,3].
        /// </summary>
        public static T CalcByDictionary<T>(string expression, IDictionary<string, object> keyValues) {
            var keyValueList = keyValues.ToList();
            var argsList = keyValueList.Values().ToList();
            keyValueList.ForEach((i, key, value) => {
                expression = expression.ReplaceByRegex(key.AddBracket("{"), i.ToString().AddBracket("{"));
                expression = expression.ReplaceByRegex("{" + key + ":", "{" + i + ":");
            });

            // argsList is a fresh list, so helpers that append results never touch the caller's
            // dictionary.
            return Calc<T>(expression, argsList);
        }


        /// <summary>
        /// This single DataTable evaluates every expression, and Calc locks it around each Compute
        /// call.
        /// </summary>
        private static readonly DataTable DataTable = new DataTable();
        /// <summary>
        /// The argument pattern excludes '[' and ']', so a match is always an innermost call. In
        /// "Max[Abs[{0}],2]" the first match is "Abs[{0}]", and the outer call is only matched on a
        /// later pass.
        /// </summary>
        private static readonly Regex FuncRegex = new Regex("(Abs|Max|Min|Avg|If|Sum|Count|CountOf|First|Last|Get|IsNull|IsNaN|IsValue|ToInt|ToDbl|Round|MaxIndex|MinIndex|GetListItem|GetListItemOrDefault|Distinct|GetRange|ToBetween|Exp|Ln|Pow)\\[([^\\[\\]]*)\\]", RegexOptions.Compiled);
        /// <summary>
        /// Matches an expression that is a single placeholder wrapped only in spaces or
        /// parentheses, such as " ({3}) ", and captures its index.
        /// </summary>
        private static readonly Regex NoCalcRegex = new Regex("^[ \\(]*{([0-9]+)}[ \\)]*$", RegexOptions.Compiled);


        /// <summary>
        /// The params array is copied into a new list, so helpers can append results without
        /// changing the caller's array.
        /// </summary>
        [StringFormatMethod("expression")]
        public static T Calc<T>(string expression, params object[] args) {
            return Calc<T>(expression, new List<object>(args));
        }


        /// <summary>
        /// Every helper calls back into this method for its sub-expressions, so one top-level call
        /// may recurse many times over the same, growing args list.
        /// </summary>
        private static T Calc<T>(string expression, List<object> args) {
            // A null expression is treated as empty text.
            if (expression == null) {
                expression = "";
            }


            // Shortcut for a bare placeholder. The argument is returned as-is, which lets lists
            // and other objects pass between helpers without being turned into text. If the
            // argument is not already a T, evaluation continues through formatting and Compute.
            if (args.Count >= 1) {
                Match noCalcMatch;
                lock (NoCalcRegex) {
                    noCalcMatch = NoCalcRegex.Match(expression);
                }
                if (noCalcMatch.Success) {
                    var i = int.Parse(noCalcMatch.Groups[1].Value);
                    if (args[i] is T) {
                        return (T) args[i];
                    }
                }
            }


            Match funcMatch;
            lock (FuncRegex) {
                funcMatch = FuncRegex.Match(expression);
            }
            if (funcMatch.Success) {
                // The arguments are split on commas only; they are not evaluated here. Each helper
                // decides how to evaluate them.
                var funcArgs = new List<string>(funcMatch.Groups[2].Value.Split(new[] {','}));
                string value;
                switch (funcMatch.Groups[1].Value) {
                    case "Abs":
                        value = DoAbsFunc(funcArgs, args);
                        break;
                    case "Max":
                        value = DoMaxFunc(funcArgs, args);
                        break;
                    case "Min":
                        value = DoMinFunc(funcArgs, args);
                        break;
                    case "Avg":
                        value = DoAvgFunc(funcArgs, args);
                        break;
                    case "If":
                        value = DoIfFunc(funcArgs, args);
                        break;
                    case "Sum":
                        value = DoSumFunc(funcArgs, args);
                        break;
                    case "Count":
                        value = DoCountFunc(funcArgs, args);
                        break;
                    case "CountOf":
                        value = DoCountOfFunc(funcArgs, args);
                        break;
                    case "First":
                        value = DoFirstFunc(funcArgs, args);
                        break;
                    case "Last":
                        value = DoLastFunc(funcArgs, args);
                        break;
                    case "Get":
                        value = DoGetFunc(funcArgs, args);
                        break;
                    case "IsNull":
                        value = DoIsNullFunc(funcArgs, args);
                        break;
                    case "IsNaN":
                        value = DoIsNaNFunc(funcArgs, args);
                        break;
                    case "IsValue":
                        value = DoIsValueFunc(funcArgs, args);
                        break;
                    case "ToInt":
                        value = DoToIntFunc(funcArgs, args);
                        break;
                    case "ToDbl":
                        value = DoToDblFunc(funcArgs, args);
                        break;
                    case "Round":
                        value = DoRoundFunc(funcArgs, args);
                        break;
                    case "MaxIndex":
                        value = DoMaxIndexFunc(funcArgs, args);
                        break;
                    case "MinIndex":
                        value = DoMinIndexFunc(funcArgs, args);
                        break;
                    case "GetListItem":
                        value = DoGetListItemFunc(funcArgs, args);
                        break;
                    case "GetListItemOrDefault":
                        value = DoGetListItemOrDefaultFunc(funcArgs, args);
                        break;
                    case "Distinct":
                        value = DoDistinctFunc(funcArgs, args);
                        break;
                    case "GetRange":
                        value = DoGetRangeFunc(funcArgs, args);
                        break;
                    case "ToBetween":
                        value = DoToBetweenFunc(funcArgs, args);
                        break;
                    case "Exp":
                        value = DoExpFunc(funcArgs, args);
                        break;
                    case "Ln":
                        value = DoLnFunc(funcArgs, args);
                        break;
                    case "Pow":
                        value = DoPowFunc(funcArgs, args);
                        break;
                    default:
                        throw Exceptions.NotImplemented();
                }
                // The helper's text replaces exactly the matched span, and the text on either side
                // is kept unchanged.
                expression = expression.Left(funcMatch.Index) + value + expression.Mid(funcMatch.Index + funcMatch.Length);
                // Recursion handles the next innermost call; once no helper matches, control falls
                // through to the formatting step below.
                return Calc<T>(expression, args);
            }


            // With no arguments the text goes to Compute unformatted, so literal braces are left
            // as they are.
            if (args.Count >= 1) {
                var _args = args.ToArray();
                for (var i = 0; i < _args.Length; i++) {
                    // Strings become quoted literals with embedded quotes doubled. For example,
                    // O'Neil is formatted as 'O''Neil', which Compute reads as one string value.
                    if (_args[i] is string) {
                        _args[i] = "'" + ((string) _args[i]).Replace("'", "''") + "'";
                    }
                }
                // Non-string arguments are formatted with the invariant culture, so doubles reach
                // Compute with a '.' decimal separator.
                expression = string.Format(CultureInfo.InvariantCulture, expression, _args);
            }
            object value2;
            lock (DataTable) {
                value2 = DataTable.Compute(expression, "");
            }
            // Compute returns an object whose type depends on the expression, so Cast converts it
            // to the requested type.
            return Cast<T>(value2);
        }


        /// <summary>
        /// Conversion order: object is returned unchanged, enums are parsed by name ignoring case,
        /// IConvertible values go through Convert.ChangeType, and anything else goes through the
        /// type's TypeDescriptor converter from its string form.
        /// </summary>
        private static T Cast<T>(object src) {
            if (typeof (T) == typeof (object)) {
                return (T) src;
            }
            if (typeof (T).IsEnum) {
                return (T) Enum.Parse(typeof (T), src.ToString(), true);
            }
            if (src is IConvertible) {
                return (T) Convert.ChangeType(src, typeof (T));
            }
            return (T) TypeDescriptor.GetConverter(typeof (T)).ConvertFromString(src.ToString());
        }

        /// <summary>
        /// With a single argument, that argument must evaluate to a sequence, such as a {0} holding
        /// a list; each element is cast to T. With two or more arguments, each one is evaluated as
        /// its own T. An empty argument list throws; for example, CountOf with only a target value
        /// passes an empty list.
        /// </summary>
        private static List<T> FuncArgsToList<T>(List<string> funcArgs, List<object> expressionArgs) {
            if (funcArgs.Count == 1) {
                var list = new List<T>();
                foreach (var src in Calc<IEnumerable>(funcArgs[0], expressionArgs)) {
                    list.Add(Cast<T>(src));
                }
                return list;
            }
            if (funcArgs.Count >= 2) {
                var list2 = new List<T>();
                foreach (var expression in funcArgs) {
                    list2.Add(Calc<T>(expression, expressionArgs));
                }
                return list2;
            }
            throw Exceptions.ArgumentInvalid();
        }


        private static string DoAbsFunc(List<string> funcArgs, List<object> expressionArgs) {
            if (funcArgs.Count != 1) {
                throw Exceptions.ArgumentInvalid();
            }
            // Numeric results are written with the invariant culture because they are spliced back
            // into expression text that Compute parses.
            return (Calc<double>(funcArgs[0], expressionArgs).Abs()).ToString(CultureInfo.InvariantCulture);
        }


        private static string DoMaxFunc(List<string> funcArgs, List<object> expressionArgs) {
            return FuncArgsToList<double>(funcArgs, expressionArgs).GetMax().ToString(CultureInfo.InvariantCulture);
        }

        private static string DoMinFunc(List<string> funcArgs, List<object> expressionArgs) {
            return FuncArgsToList<double>(funcArgs, expressionArgs).GetMin().ToString(CultureInfo.InvariantCulture);
        }

        private static string DoAvgFunc(List<string> funcArgs, List<object> expressionArgs) {
            var list = FuncArgsToList<double>(funcArgs, expressionArgs);
            var num = 0.0;
            for (var i = 0; i < list.Count; i++) {
                num += list[i];
            }
            // For an empty list this divides 0.0 by 0 and yields NaN rather than throwing.
            return (num/list.Count).ToString(CultureInfo.InvariantCulture);
        }


        private static string DoIfFunc(List<string> funcArgs, List<object> expressionArgs) {
            if (funcArgs.Count != 3) {
                throw Exceptions.ArgumentInvalid();
            }
            var flag = Calc<bool>(funcArgs[0], expressionArgs);
            // Only the condition is evaluated here. The chosen branch is spliced back as
            // unevaluated text in parentheses and is computed on a later pass, so the other branch
            // is never evaluated.
            return "(" + (flag ? funcArgs[1] : funcArgs[2]) + ")";
        }


        private static string DoSumFunc(List<string> funcArgs, List<object> expressionArgs) {
            var list = FuncArgsToList<double>(funcArgs, expressionArgs);
            var num = 0.0;
            for (var i = 0; i < list.Count; i++) {
                num += list[i];
            }
            return num.ToString(CultureInfo.InvariantCulture);
        }


        private static string DoCountFunc(List<string> funcArgs, List<object> expressionArgs) {
            // Count gives the number of items, either in a single sequence argument or across the
            // listed arguments.
            return FuncArgsToList<object>(funcArgs, expressionArgs).Count + string.Empty;
        }


        /// <summary>
        /// The first argument is the target value. The remaining arguments form the list, and items
        /// are counted when their ToString text equals the target's text.
        /// </summary>
        private static string DoCountOfFunc(List<string> funcArgs, List<object> expressionArgs) {
            var targetValue = Calc<string>(funcArgs[0], expressionArgs);
            return (FuncArgsToList<object>(funcArgs.Skip(1).ToList(), expressionArgs).Count(x => x.ToString() == targetValue)) + string.Empty;
        }


        /// <summary>
        /// An empty list throws when list[0] is read.
        /// </summary>
        private static string DoFirstFunc(List<string> funcArgs, List<object> expressionArgs) {
            var list = FuncArgsToList<object>(funcArgs, expressionArgs);
            // Appending the item and returning its placeholder lets a non-numeric result, such as
            // a string, survive the next pass through formatting.
            expressionArgs.Add(list[0]);
            return "{" + expressionArgs.LastIndex() + "}";
        }


        private static string DoLastFunc(List<string> funcArgs, List<object> expressionArgs) {
            var list = FuncArgsToList<object>(funcArgs, expressionArgs);
            expressionArgs.Add(list.GetLast());
            return "{" + expressionArgs.LastIndex() + "}";
        }


        private static string DoGetFunc(List<string> funcArgs, List<object> expressionArgs) {
            if (funcArgs.Count != 2) {
                throw Exceptions.ArgumentInvalid();
            }
            var expressionObj = Calc<object>(funcArgs[0], expressionArgs);
            var propertyName = Calc<string>(funcArgs[1], expressionArgs);
            // Reads a public property by name through reflection, using the evaluated second
            // argument as the name. A missing property makes GetProperty return null, and the call
            // then throws.
            var obj = expressionObj.GetType().GetProperty(propertyName).GetGetMethod().Invoke(expressionObj, null);
            expressionArgs.Add(obj);
            return "{" + expressionArgs.LastIndex() + "}";
        }

        private static string DoIsNullFunc(List<string> funcArgs, List<object> expressionArgs) {
            if (funcArgs.Count != 1) {
                throw Exceptions.ArgumentInvalid();
            }
            // The result is true only when the value is the DBNull.Value instance; a CLR null
            // gives false.
            var obj = Calc<object>(funcArgs[0], expressionArgs);
            expressionArgs.Add(obj == DBNull.Value);
            return "{" + expressionArgs.LastIndex() + "}";
        }


        private static string DoIsNaNFunc(List<string> funcArgs, List<object> expressionArgs) {
            if (funcArgs.Count != 1) {
                throw Exceptions.ArgumentInvalid();
            }
            var obj = Calc<object>(funcArgs[0], expressionArgs);
            // Values whose text is not a double count as NaN.
            var flag = obj.ToString().IsDbl() ? obj.ToString().ToDbl().IsNaN() : true;
            expressionArgs.Add(flag);
            return "{" + expressionArgs.LastIndex() + "}";
        }


        private static string DoIsValueFunc(List<string> funcArgs, List<object> expressionArgs) {
            if (funcArgs.Count != 1) {
                throw Exceptions.ArgumentInvalid();
            }
            var obj = Calc<object>(funcArgs[0], expressionArgs);
            var flag = obj.ToString().IsDbl() && obj.ToString().ToDbl().IsValue();
            expressionArgs.Add(flag);
            return "{" + expressionArgs.LastIndex() + "}";
        }


        private static string DoToIntFunc(List<string> funcArgs, List<object> expressionArgs) {
            if (funcArgs.Count != 1) {
                throw Exceptions.ArgumentInvalid();
            }
            var obj = Calc<object>(funcArgs[0], expressionArgs);
            // ToInt and ToDbl substitute 0 when the text is not a double, instead of throwing.
            var num = obj.ToString().IsDbl() ? obj.ToString().ToDbl().ToInt() : 0;
            expressionArgs.Add(num);
            return "{" + expressionArgs.LastIndex() + "}";
        }


        private static string DoToDblFunc(List<string> funcArgs, List<object> expressionArgs) {
            if (funcArgs.Count != 1) {
                throw Exceptions.ArgumentInvalid();
            }
            var obj = Calc<object>(funcArgs[0], expressionArgs);
            var num = obj.ToString().IsDbl() ? obj.ToString().ToDbl() : 0.0;
            expressionArgs.Add(num);
            return "{" + expressionArgs.LastIndex() + "}";
        }


        private static string DoRoundFunc(List<string> funcArgs, List<object> expressionArgs) {
            if (funcArgs.Count != 2) {
                throw Exceptions.ArgumentInvalid();
            }
            var d = Calc<double>(funcArgs[0], expressionArgs);
            var num = Calc<int>(funcArgs[1], expressionArgs);
            // The second argument gives the number of digits to round to.
            var num2 = d.Round(num);
            expressionArgs.Add(num2);
            return "{" + expressionArgs.LastIndex() + "}";
        }


        private static string DoMaxIndexFunc(List<string> funcArgs, List<object> expressionArgs) {
            return FuncArgsToList<double>(funcArgs, expressionArgs).GetMaxIndex() + string.Empty;
        }

        private static string DoMinIndexFunc(List<string> funcArgs, List<object> expressionArgs) {
            return FuncArgsToList<double>(funcArgs, expressionArgs).GetMinIndex() + string.Empty;
        }

        private static string DoGetListItemFunc(List<string> funcArgs, List<object> expressionArgs) {
            // The first argument is wrapped in its own one-item list, which forces the sequence
            // path in FuncArgsToList even though further arguments follow.
            var source = FuncArgsToList<object>(new List<string> {funcArgs[0]}, expressionArgs);
            var num = Calc<int>(funcArgs[1], expressionArgs);
            // An index outside the list throws here; GetListItemOrDefault is the variant that
            // takes a fallback.
            expressionArgs.Add(source[num]);
            return "{" + expressionArgs.LastIndex() + "}";
        }


        private static string DoGetListItemOrDefaultFunc(List<string> funcArgs, List<object> expressionArgs) {
            var list = FuncArgsToList<object>(new List<string> {funcArgs[0]}, expressionArgs);
            var num = Calc<int>(funcArgs[1], expressionArgs);
            // The third argument is the fallback value passed to ValueOrDefault together with the
            // index.
            var obj = Calc<object>(funcArgs[2], expressionArgs);
            expressionArgs.Add(list.ValueOrDefault(num, obj));
            return "{" + expressionArgs.LastIndex() + "}";
        }


        private static string DoDistinctFunc(List<string> funcArgs, List<object> expressionArgs) {
            // One argument removes duplicates using default equality. Two arguments treat items as
            // equal when their numeric values differ by at most the second argument; for example,
            // with a tolerance of 0.5, the values 1.0 and 1.3 count as the same. Other argument
            // counts go to builder.Exception().
            var builder = funcArgs.Count.Switch().Case(1, () => {
                var list = FuncArgsToList<object>(new List<string> {funcArgs[0]}, expressionArgs);
                list = list.Distinct().ToList();
                expressionArgs.Add(list);
                return "{" + expressionArgs.LastIndex() + "}";
            }).Case(2, () => {
                var list = FuncArgsToList<object>(new List<string> {funcArgs[0]}, expressionArgs);
                var difRange = Calc<double>(funcArgs[1], expressionArgs);
                list = list.Distinct((x, y) => (x.ToString().ToDbl() - y.ToString().ToDbl()).Abs() <= difRange).ToList();
                expressionArgs.Add(list);
                return "{" + expressionArgs.LastIndex() + "}";
            });
            return builder.Exception();
        }

        private static string DoGetRangeFunc(List<string> funcArgs, List<object> expressionArgs) {
            var list = FuncArgsToList<object>(new List<string> {funcArgs[0]}, expressionArgs);
            var offset = Calc<int>(funcArgs[1], expressionArgs);
            // Offset and count are each passed through ToOver(0) before use.
            offset = offset.ToOver(0);
            var count = Calc<int>(funcArgs[2], expressionArgs);
            count = count.ToOver(0);
            // When the offset lies past the last index, the result is an empty list.
            if (list.LastIndex() >= offset) {
                // The end index is offset+count-1, limited by ToUnder to the last index. For a
                // 5-item list with offset 3 and count 4, 6 becomes the limit applied to 4, and the
                // range is taken from index 3 to that end.
                var num = ((offset + count) - 1).ToUnder(list.LastIndex());
                list = list.GetRangeByIndex(offset, num);
            }
            else {
                list.Clear();
            }
            expressionArgs.Add(list);
            return "{" + expressionArgs.LastIndex() + "}";
        }


        /// <summary>
        /// The second and third values are passed to ToBetween on the first. A single argument
        /// instead supplies all three values from one sequence.
        /// </summary>
        private static string DoToBetweenFunc(List<string> funcArgs, List<object> expressionArgs) {
            var list = FuncArgsToList<double>(funcArgs, expressionArgs);
            return list[0].ToBetween(list[1], list[2]).ToString(CultureInfo.InvariantCulture);
        }


        private static string DoExpFunc(List<string> funcArgs, List<object> expressionArgs) {
            if (funcArgs.Count != 1) {
                throw Exceptions.ArgumentInvalid();
            }
            return Math.Exp(Calc<double>(funcArgs[0], expressionArgs)).ToString(CultureInfo.InvariantCulture);
        }


        private static string DoLnFunc(List<string> funcArgs, List<object> expressionArgs) {
            if (funcArgs.Count != 1) {
                throw Exceptions.ArgumentInvalid();
            }
            var d = Calc<double>(funcArgs[0], expressionArgs);
            // Zero, negative and non-finite-by-IsValue inputs yield "0" instead of the -Infinity
            // or NaN that Math.Log would give.
            if ((d <= 0.0) || d.IsValue().Not()) {
                return 0 + string.Empty;
            }
            return Math.Log(d).ToString(CultureInfo.InvariantCulture);
        }


        private static string DoPowFunc(List<string> funcArgs, List<object> expressionArgs) {
            if (funcArgs.Count != 2) {
                throw Exceptions.ArgumentInvalid();
            }
            var x = Calc<double>(funcArgs[0], expressionArgs);
            var y = Calc<double>(funcArgs[1], expressionArgs);


            return Math.Pow(x, y).ToString(CultureInfo.InvariantCulture);
        }
    }
}
