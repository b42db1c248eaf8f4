using System;
using System.Collections.Generic;
using System.Globalization;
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
            var prop = GetProperty(property);
            _ConfigToCtls.Add(() => SetCtl(ctl, prop.GetValue(Config)));
            _CtlToConfigs.Add(() => prop.SetValue(Config, Convert(GetCtl(ctl), typeof(TValue))));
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
                case NumericUpDown n: return n.Value;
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

        static PropertyInfo GetProperty<TValue>(Expression<Func<T, TValue>> property)
        {
            var body = property.Body;
            if (body is UnaryExpression unary) { body = unary.Operand; }
            if (body is MemberExpression member && member.Member is PropertyInfo prop) { return prop; }
            throw Exceptions.ArgumentInvalid(nameof(property));
        }
    }
}
