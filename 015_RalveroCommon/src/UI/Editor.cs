using System;
using System.ComponentModel;
using System.Windows.Forms;

namespace Ralvero.Common.UI
{
    /// <summary>
    /// 設定と画面のやりとり。
    /// Update() takes the controls' values into the settings (CtlToConfig), lets the settings be
    /// checked and mended (Validate), and shows them again in the controls (ConfigToCtl), then
    /// raises AfterUpdate. Update(false) only shows the settings. A change event raised while
    /// the controls are being filled does not start another round.
    /// </summary>
    public class Editor : Component
    {
        public Editor() { }

        public Editor(IContainer container) : this()
        {
            container?.Add(this);
        }

        /// <summary>An editor that runs the three steps given (for windows built in code).</summary>
        public Editor(System.Action configToCtl, System.Action ctlToConfig, System.Action validate) : this()
        {
            ConfigToCtl += (s, e) => configToCtl?.Invoke();
            CtlToConfig += (s, e) => ctlToConfig?.Invoke();
            Validate += (s, e) => validate?.Invoke();
        }

        public event EventHandler CtlToConfig = delegate { };
        public event EventHandler Validate = delegate { };
        public event EventHandler ConfigToCtl = delegate { };
        public event EventHandler AfterUpdate = delegate { };

        /// <summary>True while a round runs.</summary>
        public bool IsUpdating { get; private set; }

        public void Update() => Update(true);

        public void Update(bool ctlToConfig)
        {
            if (IsUpdating) { return; }
            IsUpdating = true;
            try
            {
                if (ctlToConfig) { CtlToConfig(this, EventArgs.Empty); }
                Validate(this, EventArgs.Empty);
                ConfigToCtl(this, EventArgs.Empty);
            }
            finally
            {
                IsUpdating = false;
            }
            AfterUpdate(this, EventArgs.Empty);
        }

        /// <summary>From now on Enter in a text box or the like of the form moves to the next control.</summary>
        public void StartEnterToTab(Form form)
        {
            form.KeyPreview = true;
            form.KeyDown += (s, e) =>
            {
                if (e.KeyCode != Keys.Enter || e.Modifiers != Keys.None) { return; }
                var ctl = form.ActiveControl;
                if (ctl is Button || (ctl is TextBoxBase tb && tb.Multiline)) { return; }
                form.SelectNextControl(ctl, true, true, true, true);
                e.SuppressKeyPress = true;
            };
        }
    }
}
