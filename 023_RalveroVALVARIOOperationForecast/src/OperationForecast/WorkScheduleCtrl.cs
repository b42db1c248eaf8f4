/*
 * Lists, in a read-only grid, the operator work that WorkScheduleSeq derives from the seq's
 * schedules. Init must run before Draw, because it stores the seq and builds the six columns that
 * Draw's rows fill by position. Draw clears and refills the grid each time.
 */
using System.Windows.Forms;
using Ralvero.Common.Data;
using Ralvero.VALVARIO.KMLib.Controls;
using Ralvero.VALVARIO.OperationForecastPlugin.Schedules;

namespace Ralvero.VALVARIO.OperationForecastPlugin.OperationForecast
{
    /// <summary>作業表: the operators' coming work on the selected machines (stops and process ends) in time order.</summary>
    public class WorkScheduleCtrl : UserControl
    {
        private readonly KmDataGridView dgv = new KmDataGridView() { Dock = DockStyle.Fill };
        private OperationForecastSeq _seq;

        public WorkScheduleCtrl()
        {
            dgv.ReadOnly = true;
            dgv.AllowUserToAddRows = false;
            dgv.RowHeadersVisible = false;
            dgv.SelectionMode = DataGridViewSelectionMode.FullRowSelect;
            Controls.Add(dgv);
        }

        public void Init(OperationForecastSeq seq)
        {
            _seq = seq;
            dgv.Columns.Clear();
            // Column titles are strings 1 to 6 of this control.
            for (var no = 1; no <= 6; no++)
            {
                dgv.Columns.Add("clm" + no, ResStr(no));
            }
            // The sixth column, the work content, takes the remaining width.
            dgv.Columns[5].AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill;
        }

        public void Draw()
        {
            dgv.Rows.Clear();
            if (_seq == null) return;
            foreach (var work in WorkScheduleSeq.CalcWorkSchedules(_seq, _seq.Schedules))
            {
                // Process ends take string 8 and every other work type takes string 7.
                dgv.Rows.Add(work.ScheduleDate.ToString("MM/dd HH:mm"), work.WorkType == WorkType.ProcessEnd ? ResStr(8) : ResStr(7),
                    work.McName, work.PartsNum, work.ProcessName, work.WorkContent);
            }
        }

        private static string ResStr(int no) => ViewerPlugin.ResStr.Get(nameof(WorkScheduleCtrl), no);
    }
}
