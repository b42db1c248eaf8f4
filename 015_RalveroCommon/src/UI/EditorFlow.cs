using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Linq.Expressions;
using System.Reflection;
using System.Windows.Forms;
using Ralvero.Common.Data;

namespace Ralvero.Common.UI
{
    /// <summary>
    /// 設定と画面の対応表: the steps that show the settings in the controls (ConfigToCtl) and take
    /// the controls' values back (CtlToConfig), run in the order they were added.
    /// </summary>
    public class EditorFlow<T>
    {
        readonly List<System.Action> _ConfigToCtls = new List<System.Action>();
        readonly List<System.Action> _CtlToConfigs = new List<System.Action>();

        public EditorFlow(T config)
        {
            Config = config;
        }

        public T Config { get; }

        bool _Break;

        public void ConfigToCtl() => Run(_ConfigToCtls);

        public void CtlToConfig() => Run(_CtlToConfigs);

        void Run(List<System.Action> steps)
        {
            _Break = false;
            foreach (var step in steps)
            {
                if (_Break) { break; }
                step();
            }
        }

        /// <summary>Stops the steps of the run in progress (e.g. when there is nothing to show).</summary>
        public void Break() => _Break = true;

        public void AddConfigToCtl(Action action) => _ConfigToCtls.Add(() => action());

        public void AddCtlToConfig(Action action) => _CtlToConfigs.Add(() => action());

        /// <summary>A step that only shows (e.g. fills a list before its combo gets its value).</summary>
        public void Add(Action configToCtl) => AddConfigToCtl(configToCtl);

        public void Add(Action configToCtl, Action ctlToConfig)
        {
            AddConfigToCtl(configToCtl);
            AddCtlToConfig(ctlToConfig);
        }

        /// <summary>Binds the control's value to the property (text boxes, combos, numeric boxes, bool boxes, check boxes, track bars).</summary>
        public void Add<TValue>(Control ctl, Expression<Func<T, TValue>> property)
        {
            // The property may be the config's own or one of an object it holds (x => x.Config.Enabled).
            var get = property.Compile();
            var set = GetSetter(property);
            _ConfigToCtls.Add(() => SetCtl(ctl, get(Config)));
            _CtlToConfigs.Add(() => set(Config, Convert(GetCtl(ctl), typeof(TValue))));
        }

        /// <summary>Binds a numeric box to the property after setting the box's range.</summary>
        public void Add<TValue>(NumericBox ctl, Expression<Func<T, TValue>> property, Func<T, Range<TValue>> range)
            where TValue : struct, IComparable<TValue>
        {
            _ConfigToCtls.Add(() => ctl.SetRange(range(Config)));
            Add(ctl, property);
        }

        /// <summary>Binds a grid cell's value to a property or an indexer (e.g. x => x.Visibles[key]).</summary>
        public void Add<TValue>(DataGridViewCell cell, Expression<Func<T, TValue>> value)
        {
            var get = value.Compile();
            var set = GetSetter(value);
            _ConfigToCtls.Add(() => cell.Value = get(Config));
            _CtlToConfigs.Add(() => set(Config, Convert(cell.Value, typeof(TValue)) ?? (object)default(TValue)));
        }

        static Action<T, object> GetSetter<TValue>(Expression<Func<T, TValue>> value)
        {
            var body = value.Body;
            if (body is UnaryExpression unary) { body = unary.Operand; }
            Func<T, object> Eval(Expression e) => Expression.Lambda<Func<T, object>>(Expression.Convert(e, typeof(object)), value.Parameters).Compile();
            if (body is MemberExpression member && member.Member is PropertyInfo prop)
            {
                var owner = Eval(member.Expression);
                return (config, v) => prop.SetValue(owner(config), v);
            }
            if (body is MethodCallExpression call && call.Method.Name == "get_Item")
            {
                var owner = Eval(call.Object);
                var args = call.Arguments.Select(Eval).ToList();
                var setItem = call.Method.DeclaringType.GetMethod("set_Item");
                return (config, v) => setItem.Invoke(owner(config), args.Select(a => a(config)).Concat(new[] { v }).ToArray());
            }
            throw Exceptions.ArgumentInvalid(nameof(value));
        }

        static void SetCtl(Control ctl, object value)
        {
            switch (ctl)
            {
                case BoolBox b: b.Value = (bool)value; break;
                case CheckBox c: c.Checked = (bool)value; break;
                case NumericBox n: n.Value = System.Convert.ToDecimal(value, CultureInfo.InvariantCulture); break;
                case NumericUpDown n: n.Value = Math.Min(Math.Max(System.Convert.ToDecimal(value, CultureInfo.InvariantCulture), n.Minimum), n.Maximum); break;
                case TrackBar t: t.Value = Math.Min(Math.Max(System.Convert.ToInt32(value, CultureInfo.InvariantCulture), t.Minimum), t.Maximum); break;
                case ComboBox cbo:
                    if (cbo.DropDownStyle == ComboBoxStyle.DropDownList || cbo.Items.Count > 0) { cbo.SelectItem(value); }
                    else { cbo.Text = value?.ToString() ?? ""; }
                    break;
                default: ctl.Text = value?.ToString() ?? ""; break;
            }
        }

        static object GetCtl(Control ctl)
        {
            switch (ctl)
            {
                case BoolBox b: return b.Value;
                case CheckBox c: return c.Checked;
                case NumericBox n: return n.Value;
                case NumericUpDown n: return n.TypedValue();
                case TrackBar t: return t.Value;
                case ComboBox cbo: return cbo.SelectedItem<object>() ?? cbo.Text;
                default: return ctl.Text;
            }
        }

        static object Convert(object value, Type type)
        {
            if (value == null || type.IsInstanceOfType(value)) { return value; }
            var t = Nullable.GetUnderlyingType(type) ?? type;
            if (t.IsEnum) { return value is string s ? Enum.Parse(t, s) : Enum.ToObject(t, value); }
            if (value is string str && t != typeof(string)) { return IniBase.FromStr(str, t, null); }
            if (t == typeof(string)) { return value.ToString(); }
            return System.Convert.ChangeType(value, t, CultureInfo.InvariantCulture);
        }

    }
}
