/*
 * Edits one mail notification rule in a two-column table of labelled inputs. Before showing it,
 * the caller sets DbMailGroupInfos, AllMcInfos, IsEdit and SrcData. OnLoad then fills the group
 * list and passes either SrcData or a blank rule to SetData. On OK, CanOk reads the controls back
 * through GetData and runs the static Validate, and the dialog stays open with a warning until
 * Validate returns an empty string. Text lists are trimmed, blank entries dropped and duplicates
 * removed. Checked lists hold Choice wrappers whose Value is the stored key.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using GalleVio.EnOceans;
using GalleVio.Enums;
using GalleVio.SqlServerModel;
using Ralvero.Common.Data;
using Ralvero.Common.UI;
using Ralvero.VALVARIO.KMLib;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.KMLib.Forms;

namespace Ralvero.VALVARIO.MailNotifications
{
    /// <summary>
    /// Adds or edits one mail notification rule: the machines, who gets the mail (addresses and
    /// mail groups), what is told (events, processes, alarm numbers, sensors) and a remark.
    /// </summary>
    public class DataInputForm : KmDialogBase
    {
        private readonly Label lblMcs = new Label { Dock = DockStyle.Fill, AutoEllipsis = true, TextAlign = ContentAlignment.MiddleLeft };
        private readonly KmButton btnMcs = new KmButton { Dock = DockStyle.Right, Width = 60, Text = "..." };
        private readonly TextBox txtAddresses = new TextBox { Multiline = true, AcceptsReturn = true, ScrollBars = ScrollBars.Vertical, Dock = DockStyle.Fill };
        private readonly CheckedListBox lstGroups = new CheckedListBox { Dock = DockStyle.Fill, CheckOnClick = true, IntegralHeight = false };
        private readonly CheckedListBox lstNotifications = new CheckedListBox { Dock = DockStyle.Fill, CheckOnClick = true, IntegralHeight = false };
        private readonly TextBox txtStartProcesses = new TextBox { Multiline = true, AcceptsReturn = true, ScrollBars = ScrollBars.Vertical, Dock = DockStyle.Fill };
        private readonly TextBox txtEndProcesses = new TextBox { Multiline = true, AcceptsReturn = true, ScrollBars = ScrollBars.Vertical, Dock = DockStyle.Fill };
        private readonly TextBox txtPgChangeProcesses = new TextBox { Multiline = true, AcceptsReturn = true, ScrollBars = ScrollBars.Vertical, Dock = DockStyle.Fill };
        private readonly TextBox txtAlarms = new TextBox { Dock = DockStyle.Fill };
        private readonly CheckedListBox lstSensors = new CheckedListBox { Dock = DockStyle.Fill, CheckOnClick = true, IntegralHeight = false };
        private readonly TextBox txtRemarks = new TextBox { Dock = DockStyle.Fill };
        /// <summary>
        /// The machines picked so far; the selection dialog and SetData replace it whole, and
        /// GetData keeps only the ids.
        /// </summary>
        private List<MachineInfo> selectedMcs = new List<MachineInfo>();

        public DataInputForm()
        {
            Gui.Init(this);
            // The title column is a fixed 170 px and the input column takes the rest; AutoScroll
            // lets tall rows scroll instead of being cut off.
            var table = new TableLayoutPanel { Dock = DockStyle.Fill, ColumnCount = 2, Padding = new Padding(8), AutoScroll = true };
            table.ColumnStyles.Add(new ColumnStyle(SizeType.Absolute, 170));
            table.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100));
            var mcRow = new Panel { Dock = DockStyle.Fill };
            mcRow.Controls.Add(lblMcs);
            mcRow.Controls.Add(btnMcs);
            // Each AddRow adds a title and then its control, so the panel fills column 0 and then
            // column 1; the order of these calls is the order of the rows.
            AddRow(table, ResStr(1), mcRow, 32);
            AddRow(table, ResStr(2), txtAddresses, 80);
            AddRow(table, ResStr(3), lstGroups, 70);
            AddRow(table, ResStr(4), lstNotifications, 100);
            AddRow(table, ResStr(5), txtStartProcesses, 60);
            AddRow(table, ResStr(6), txtEndProcesses, 60);
            AddRow(table, ResStr(7), txtPgChangeProcesses, 60);
            AddRow(table, ResStr(8), txtAlarms, 28);
            AddRow(table, ResStr(9), lstSensors, 80);
            AddRow(table, ResStr(10), txtRemarks, 28);
            pnlMain.Controls.Add(table);
            AddOkCancelButtons(CanOk);
            btnMcs.Click += (_, _) =>
            {
                // The pick starts from the current selection, and its result replaces the list
                // before the label is redrawn.
                selectedMcs = AllMcInfos.SelectItems(this, selectedMcs, false, int.MaxValue, true, null);
                DrawMcs();
            };
            // The enum values are listed once, here; each is wrapped in a Choice so the list shows
            // its Name() while Check and Checked work on the enum value itself.
            lstNotifications.Items.AddRange(Enum.GetValues(typeof(MailNotificationType)).Cast<MailNotificationType>().Select(x => (object)new Choice<MailNotificationType>(x, x.Name())).ToArray());
            lstSensors.Items.AddRange(Enum.GetValues(typeof(EnOceanSensorType)).Cast<EnOceanSensorType>().Select(x => (object)new Choice<EnOceanSensorType>(x, x.Name())).ToArray());
            ClientSize = new Size(620, 720);
            FormBorderStyle = FormBorderStyle.Sizable;
        }

        /// <summary>The rules shown in the settings window.</summary>
        public List<MailNotificationData> MailNotificationDatas { get; set; } = new List<MailNotificationData>();

        /// <summary>The mail groups that can be told.</summary>
        public List<MailGroupInfo> DbMailGroupInfos { get; set; } = new List<MailGroupInfo>();

        /// <summary>The machines that can be picked.</summary>
        public List<MachineInfo> AllMcInfos { get; set; } = new List<MachineInfo>();

        /// <summary>Edits <see cref="SrcData"/> (else adds a new rule).</summary>
        public bool IsEdit { get; set; }

        /// <summary>The rule edited.</summary>
        public MailNotificationData SrcData { get; set; }

        protected override void OnLoad(EventArgs e)
        {
            base.OnLoad(e);
            Text = IsEdit ? ResStr(11) : ResStr(12);
            lstGroups.Items.Clear();
            // The groups must be in the list before SetData runs, because Check only ticks items
            // already present.
            lstGroups.Items.AddRange(DbMailGroupInfos.Select(x => (object)new Choice<string>(x.Id, x.Name)).ToArray());
            // When not editing, or when SrcData is null, a blank rule clears every control.
            SetData(IsEdit && SrcData != null ? SrcData : new MailNotificationData());
        }

        /// <summary>Shows a rule in the controls.</summary>
        public void SetData(MailNotificationData data)
        {
            // An id missing from AllMcInfos is kept as a bare MachineInfo holding only McId, so
            // GetData still returns it and DrawMcs shows the id.
            selectedMcs = data.TargetMcIdList.Select(id => AllMcInfos.FirstOrDefault(x => x.McId == id) ?? new MachineInfo { McId = id }).ToList();
            DrawMcs();
            txtAddresses.Lines = data.MailAddressList.ToArray();
            Check(lstGroups, data.MailGroupIdList);
            Check(lstNotifications, data.MailNotificationList);
            txtStartProcesses.Lines = data.StartProcessesList.ToArray();
            txtEndProcesses.Lines = data.EndProcessesList.ToArray();
            txtPgChangeProcesses.Lines = data.ProgramChangeProcessesList.ToArray();
            // The numbers are shown on one line; GetData splits on comma, space and newline, so
            // "12, 34" comes back as 12 and 34.
            txtAlarms.Text = data.AlarmNoList.JoinStr(", ");
            Check(lstSensors, data.EnOceanSensorTypes);
            txtRemarks.Text = data.Remarks;
        }

        /// <summary>The rule as entered (an edited rule keeps its id).</summary>
        public MailNotificationData GetData()
        {
            var data = new MailNotificationData();
            // Only an edited rule carries its id over; a new rule keeps whatever Id
            // MailNotificationData starts with.
            if (IsEdit && SrcData != null) data.Id = SrcData.Id;
            data.TargetMcIdList = selectedMcs.Select(x => x.McId).ToList();
            data.MailAddressList = Lines(txtAddresses.Lines);
            data.MailGroupIdList = Checked<string>(lstGroups);
            data.MailNotificationList = Checked<MailNotificationType>(lstNotifications);
            data.StartProcessesList = Lines(txtStartProcesses.Lines);
            data.EndProcessesList = Lines(txtEndProcesses.Lines);
            data.ProgramChangeProcessesList = Lines(txtPgChangeProcesses.Lines);
            // Worked case: "12, 34,,12" splits into "12", "", "34", "", "12", and Lines reduces
            // that to 12 and 34.
            data.AlarmNoList = Lines(txtAlarms.Text.Split(',', ' ', '\n'));
            data.EnOceanSensorTypes = Checked<EnOceanSensorType>(lstSensors);
            data.Remarks = txtRemarks.Text.Trim();
            return data;
        }

        /// <summary>
        /// The reason the rule cannot be kept ("" when it can): it needs a machine, someone to
        /// tell (valid addresses or a group) and an event.
        /// </summary>
        public static string Validate(MailNotificationData data)
        {
            // The checks run in a fixed order and return the first failure only, so a rule with no
            // machine and no recipient reports just the machine message.
            if (data.TargetMcIdList.Any().Not()) return ResStr(13);
            // Either addresses or a checked group is enough.
            if (data.MailAddressList.Any().Not() && data.MailGroupIdList.Any().Not()) return ResStr(14);
            // Every invalid address is collected, so the message lists all of them, joined by ",
            // ".
            var wrong = data.MailAddressList.Where(x => MailAddressHelper.IsValid(x).Not()).ToList();
            if (wrong.Any()) return ResStr(15).FormatStr(wrong.JoinStr(", "));
            if (data.MailNotificationList.Any().Not()) return ResStr(16);
            return "";
        }

        /// <summary>
        /// Runs when OK is pressed; returning false keeps the dialog open with the entries
        /// unchanged.
        /// </summary>
        private bool CanOk()
        {
            var reason = Validate(GetData());
            if (reason.IsNullOrEmpty()) return true;
            MsgBox.Show(reason, Text, MsgBoxButtons.OK, MessageBoxIcon.Warning);
            return false;
        }

        /// <summary>
        /// Falls back to the raw McId when the display string is empty, as it is for the bare
        /// machines made in SetData.
        /// </summary>
        private void DrawMcs() => lblMcs.Text = selectedMcs.Select(x => x.ToDisplayString().IsNullOrEmpty() ? x.McId : x.ToDisplayString()).JoinStr(", ");

        private static void AddRow(TableLayoutPanel table, string title, Control control, int height)
        {
            // Each row is 6 px taller than its control asks for: 28 gives 34.
            table.RowStyles.Add(new RowStyle(SizeType.Absolute, height + 6));
            table.Controls.Add(new Label { Text = title, Dock = DockStyle.Fill, TextAlign = ContentAlignment.MiddleLeft });
            table.Controls.Add(control);
        }

        /// <summary>
        /// Entries are trimmed before blanks are dropped and duplicates compared, so " a@b ", ""
        /// and "a@b" give just "a@b"; the comparison is case-sensitive.
        /// </summary>
        private static List<string> Lines(IEnumerable<string> lines) => lines.Select(x => x.Trim()).Where(x => x.Length > 0).Distinct().ToList();

        private static void Check<T>(CheckedListBox list, IEnumerable<T> values)
        {
            // Every item is set checked or unchecked, so ticks from an earlier SetData do not
            // survive. The cast needs the list's items to be Choice of the same T.
            var set = values.ToList();
            for (var i = 0; i < list.Items.Count; i++)
            {
                list.SetItemChecked(i, set.Contains(((Choice<T>)list.Items[i]).Value));
            }
        }

        /// <summary>
        /// Values come back in list order, not in the order they were ticked.
        /// </summary>
        private static List<T> Checked<T>(CheckedListBox list) => list.CheckedItems.Cast<Choice<T>>().Select(x => x.Value).ToList();

        private class Choice<T>
        {
            public Choice(T value, string text)
            {
                Value = value;
                Text = text;
            }

            public T Value { get; }
            public string Text { get; }
            /// <summary>
            /// CheckedListBox shows an item through ToString, so the list displays Text while the
            /// code works with Value.
            /// </summary>
            public override string ToString() => Text;
        }

        /// <summary>
        /// Strings are looked up under this class's name and the given number.
        /// </summary>
        private static string ResStr(int no) => ViewerPlugin.ResStr.Get(nameof(DataInputForm), no);
    }
}
