/*
 * Builds, shows and reports a message dialog made of a MsgBoxForm and its button menu. An instance
 * collects settings in public fields. Show then creates a fresh form, copies the settings onto it,
 * wraps the message text, sizes the label and shows the form modally or modelessly. Result starts
 * as the menu's default button and is replaced when a button click reaches Button_Click, which
 * then closes the form. ShowAsync runs a modeless show on a worker and polls Visible until the
 * form is on screen. The static Default… and ForcedTopMost properties are shared by every
 * instance.
 */
#region

using System;
using System.Collections.Generic;
using System.Drawing;
using System.Threading.Tasks;
using System.Windows.Forms;
using Ralvero.Common.Data;
using Ralvero.Common.UI;

#endregion

namespace Ralvero.Common.UI
{
    public class MsgBox : IDisposable
    {
        static MsgBox()
        {
            DefaultBeginFocusButtonIsRight = false;
            DefaultKeyboardClickDisabled = false;
            ForcedTopMost = false;
        }

        /// <summary>
        /// Instances copy the static defaults here, so changing a default affects only boxes
        /// created afterwards. Title starts as resource string 1 of the "MsgBox" group.
        /// </summary>
        public MsgBox()
        {
            Program.Init();

            BeginFocusButtonIsRight = DefaultBeginFocusButtonIsRight;
            KeyboardClickDisabled = DefaultKeyboardClickDisabled;
            Result = MsgBoxButtons.None;
            Title = ResStr(1);
        }
        /// <summary>
        /// A null title keeps the resource-based default title set by this() instead of clearing
        /// it.
        /// </summary>
        public MsgBox(string message, string title = null, MsgBoxButtons buttons = MsgBoxButtons.OK, MessageBoxIcon icon = MessageBoxIcon.None)
            : this()
        {
            Message = message;
            if (title != null) Title = title;
            Buttons = buttons;
            Icon = icon;
        }

        public MsgBoxButtons Result { get; private set; }
        public bool BeginFocusButtonIsRight { get; set; }

        public static bool DefaultBeginFocusButtonIsRight { get; set; }

        /// <summary>
        /// Character count at which GetMsg hard-breaks each line, used only when AutoNewLine is
        /// true.
        /// </summary>
        public int AutoNewLineLen = 30;

        public MessageBoxIcon Icon;

        public int ButtonWidth { get; set; } = 150;
        public string Message = "";
        public string Title = "";
        /// <summary>
        /// Caption overrides filled by SetButtonText and handed to the menu's Init; buttons absent
        /// here keep their default text.
        /// </summary>
        private readonly Dictionary<MsgBoxButtons, string> mButtonTexts = new Dictionary<MsgBoxButtons, string>();
        public Color BackColor = ControlMixIn.DefaultControlColor;
        public MsgBoxButtons Buttons = MsgBoxButtons.OK;
        public Color ForeColor = Color.Black;
        public bool TopMost;
        public static bool ForcedTopMost { get; set; }
        public bool AutoNewLine;
        public double Opacity = 1;
        public Font MessageFont { get; set; }

        public bool KeyboardClickDisabled { get; set; }

        public static bool DefaultKeyboardClickDisabled { get; set; }

        public event EventHandler<MsgBoxEventArgs> FormLoad = delegate { };
        public event EventHandler FormClosed = delegate { };
        private MsgBoxForm mFrm;

        /// <summary>
        /// Buttons == 0 hides the button menu (see InitForms), so such a box is shown modelessly
        /// rather than blocking the caller.
        /// </summary>
        public MsgBoxButtons Show()
        {
            return Show(Buttons != 0);
        }

        /// <summary>
        /// Each call builds a new form, so settings changed after one Show apply to the next. On
        /// the modal path the returned value is the clicked button; on the modeless path it is the
        /// default that InitButtons seeded.
        /// </summary>
        public MsgBoxButtons Show(bool isModal)
        {
            if (ForcedTopMost)
            {
                TopMost = true;
            }

            InitForms();
            InitIcon();
            InitButtons();

            // Layout runs first so that the still auto-sized label reports the height it needs.
            // The message panel is then capped at 400 px.
            mFrm.lblMsg.PerformLayout();
            int lblMsgMinHeight = mFrm.lblMsg.Height + 10;
            mFrm.panel5.Height = Math.Min(lblMsgMinHeight, 400);
            mFrm.RefreshMinimumSize(lblMsgMinHeight, 400);
            mFrm.lblMsg.AutoSize = false;
            // When the label is taller than the cap, for example 610 px against 400, it is docked
            // to the top at its full height instead of being squeezed to fill the capped panel.
            if (lblMsgMinHeight > 400)
            {
                mFrm.lblMsg.Dock = DockStyle.Top;
                mFrm.lblMsg.Height = lblMsgMinHeight;
            }
            else
            {
                mFrm.lblMsg.Dock = DockStyle.Fill;
            }

            Log.Add("MsgBox", Message, false);

            if (isModal)
            {
                // The modal call blocks until the form closes, and by then Button_Click has stored
                // the clicked button in Result.
                Skin.ProgressDisable(() =>
                {
                    mFrm.ShowDialogAndDispose();
                });
            }
            else
            {
                // Refresh paints the form at once, because this path returns without waiting for
                // the form to close.
                mFrm.Show();
                mFrm.Refresh();
            }
            return Result;
        }

        /// <summary>
        /// Each convenience overload creates a throwaway instance, and Show() picks modal unless
        /// Buttons is 0.
        /// </summary>
        public static MsgBoxButtons Show(string message)
        {
            return new MsgBox() {Message = message}.Show();
        }

        public static MsgBoxButtons Show(string message, string title)
        {
            return new MsgBox() {Message = message, Title = title}.Show();
        }

        public static MsgBoxButtons Show(string message, string title, MsgBoxButtons buttons)
        {
            return new MsgBox() {Message = message, Title = title, Buttons = buttons}.Show();
        }

        public static MsgBoxButtons Show(string message, string title, MsgBoxButtons buttons, MessageBoxIcon icon)
        {
            return new MsgBox() {Message = message, Title = title, Buttons = buttons, Icon = icon}.Show();
        }

        /// <summary>
        /// Same as the Show overloads, but TopMost is forced on for this one box.
        /// </summary>
        public static MsgBoxButtons ShowTopMost(string message)
        {
            return new MsgBox() {Message = message, TopMost = true}.Show();
        }

        public static MsgBoxButtons ShowTopMost(string message, string title)
        {
            return new MsgBox() {Message = message, Title = title, TopMost = true}.Show();
        }

        public static MsgBoxButtons ShowTopMost(string message, string title, MsgBoxButtons buttons)
        {
            return new MsgBox() {Message = message, Title = title, Buttons = buttons, TopMost = true}.Show();
        }

        public static MsgBoxButtons ShowTopMost(string message, string title, MsgBoxButtons buttons, MessageBoxIcon icon)
        {
            return new MsgBox() {Message = message, Title = title, Buttons = buttons, Icon = icon, TopMost = true}.Show();
        }

        /// <summary>
        /// MessageFont must be applied before GetMsg runs, because wrapping measures text with the
        /// label's final font.
        /// </summary>
        private void InitForms()
        {
            mFrm = new MsgBoxForm();
            mFrm.BackColor = BackColor;
            mFrm.Text = Title;
            mFrm.TopMost = TopMost;
            mFrm.TopMostFlag = TopMost;
            mFrm.Opacity = Opacity;
            if (MessageFont != null)
            {
                mFrm.lblMsg.Font = MessageFont;
            }
            mFrm.lblMsg.Text = GetMsg(mFrm.lblMsg.Font);
            mFrm.lblMsg.ForeColor = ForeColor;
            mFrm.ButtonMenu.Visible = Buttons != 0;

            mFrm.Load += mFrm_Load;
            mFrm.FormClosed += mFrm_FormClosed;

            mFrm.MoveCenterToMainScreen();
        }

        /// <summary>
        /// The Load and FormClosed handlers unsubscribe themselves, so each relays its event once
        /// per form.
        /// </summary>
        void mFrm_Load(object sender, EventArgs e)
        {
            mFrm.Load -= mFrm_Load;
            FormLoad(this, new MsgBoxEventArgs(mFrm));
        }

        void mFrm_FormClosed(object sender, FormClosedEventArgs e)
        {
            mFrm.FormClosed -= mFrm_FormClosed;
            FormClosed(this, EventArgs.Empty);
        }

        /// <summary>
        /// Message is first cut to 30000 characters and split on line breaks. With AutoNewLine,
        /// each line is chopped every AutoNewLineLen characters: a 70-character line with length 30
        /// becomes 30, 30 and 10. Otherwise a line is wrapped when its measured pixel width would
        /// exceed 80% of the main screen's working-area width, which is 1536 px on a 1920-px
        /// screen.
        /// </summary>
        internal string GetMsg(Font font)
        {
            var tmpStr = StringMixIn.Left(Message, 30000);

            if (AutoNewLine)
            {
                var lines = tmpStr.SplitCRLF();
                var lineList = new List<string>();
                for (int j = 0; j < lines.Length; j++)
                {
                    string s = lines[j];
                    while (s.Length > AutoNewLineLen)
                    {
                        lineList.Add(s.Substring(0, AutoNewLineLen));
                        s = s.Substring(AutoNewLineLen);
                    }
                    lineList.Add(s);
                }

                return lineList.JoinStr("\n");
            }
            else
            {
                int maxWidth = (ValdaTec.MainScreen.WorkingArea.Width * 0.8).ToInt();

                var lines = tmpStr.SplitCRLF();
                var lineList = new List<string>();
                for (int j = 0; j < lines.Length; j++)
                {
                    string line2 = "";
                    foreach (var c in lines[j].ToCharArray())
                    {
                        // A new output line starts just before the character that would push the
                        // current one past maxWidth.
                        if (font.PreferredWidth(line2 + c) > maxWidth)
                        {
                            lineList.Add(line2);
                            line2 = "";
                        }
                        line2 += c;
                    }
                    lineList.Add(line2);
                }

                return lineList.JoinStr("\n");
            }
        }

        /// <summary>
        /// Result is seeded with the menu's default, the last flag of the set. A form closed
        /// without any button click therefore still returns that value.
        /// </summary>
        private void InitButtons()
        {
            mFrm.ButtonMenu.BeginFocusButtonIsRight = BeginFocusButtonIsRight;
            mFrm.ButtonMenu.KeyboardClickDisabled = KeyboardClickDisabled;
            mFrm.ButtonMenu.ButtonWidth = ButtonWidth;
            mFrm.ButtonMenu.Init(Buttons, mButtonTexts);

            mFrm.ButtonMenu.ButtonClick += Button_Click;
            Result = mFrm.ButtonMenu.Result;
        }

        private void Button_Click(object sender, EventArgs e)
        {
            mFrm.ButtonMenu.ButtonClick -= Button_Click;
            Result = mFrm.ButtonMenu.Result;
            mFrm.Close();
        }

        private void InitIcon()
        {
            mFrm.SetIcon(Icon);
        }

        public void Click(MsgBoxButtons btn)
        {
            mFrm.ButtonMenu.ClickButton(btn);
        }

        /// <summary>
        /// Invoke runs Close on the form's own thread, which matters when ShowAsync created it on a
        /// worker. Nothing happens if Show was never called or the handle does not exist yet.
        /// </summary>
        public void Close()
        {
            if (mFrm != null)
            {
                if (mFrm.IsHandleCreated)
                {
                    mFrm.Invoke(new Action(mFrm.Close));
                }
            }
        }

        public void Dispose()
        {
            Close();
        }

        /// <summary>
        /// Takes effect only if called before Show, because the dictionary is read while the form
        /// is being built. A later call for the same button replaces the earlier text.
        /// </summary>
        public void SetButtonText(MsgBoxButtons btn, string text)
        {
            if (!mButtonTexts.ContainsKey(btn))
            {
                mButtonTexts.Add(btn, "");
            }
            mButtonTexts[btn] = text;
        }

        private static string ResStr(int no)
        {
            return Program.ResStr.Get("MsgBox", no);
        }

        /// <summary>
        /// Reads the form's Visible on its UI thread. A missing handle or any exception reports
        /// false.
        /// </summary>
        public bool Visible
        {
            get
            {
                try
                {
                    if (mFrm?.IsHandleCreated != true) return false;
                    return mFrm.InvokeAndCast(() => mFrm.Visible);
                }
                catch
                {
                    return false;
                }
            }
        }

        /// <summary>
        /// Show(false) runs on a worker started through Skin.Async, which pumps messages with
        /// DoEvents every 10 ms until the form hides. Meanwhile the calling thread spins in 10 ms
        /// steps until Visible turns true, so the returned task belongs to a box that is already on
        /// screen.
        /// </summary>
        public Task ShowAsync()
        {
            var a = Skin.Async(() =>
            {
                Current.Thread.SetName(Current.TypeAndMethodName);
                Show(false);

                while (true)
                {
                    Application.DoEvents();
                    if (!this.Visible) break;
                    10.MSec().Sleep();
                }
            });

            while (true)
            {
                if (Visible) break;
                10.MSec().Sleep();
            }
            return a;
        }
    }
    /// <summary>
    /// Hands the dialog form to FormLoad subscribers while it is loading.
    /// </summary>
    public class MsgBoxEventArgs : EventArgs
    {
        public Form Form { get; private set; }
        public MsgBoxEventArgs(Form form)
        {
            Form = form;
        }
    }
}
