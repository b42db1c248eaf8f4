/*
 * Dialog for the Windows scroll bar width. On load it reads ScrollWidth from the current user's
 * WindowMetrics registry key, converts it to a 1–3 scale and shows it on a single-thumb track bar
 * and a label. OK converts the chosen value back and passes it to AdminFuncSeq.SetScrollWidth,
 * shows a message and closes; Cancel just closes.
 */
using System;
using System.Windows.Forms;

using System.ComponentModel; // BrowsableAttribute
using System.Runtime.InteropServices; // DllImport
using Microsoft.Win32;

using Ionic.Zip;
using OfficeOpenXml;
using global::Ralvero.Common;
using global::Ralvero.Common.Data;
using global::Ralvero.Common.UI;

using global::Ralvero.VALVARIO.KMLib; using global::Ralvero.VALVARIO.KMLib.LoggerLib; using global::Ralvero.VALVARIO.KMLib.Controls;
using global::Ralvero.VALVARIO.KMLib.Forms;

namespace Ralvero.VALVARIO.KMV;

public partial class ScrollWidthEditForm : KmDialogBase
{
    public ScrollWidthEditForm()
    {
        InitializeComponent();
        // In design mode the runtime setup below is skipped.
        if (Program.IsDesignMode) return;
        Gui.Init(this);
        this.ChangeFont();
        this.RefreshTabIndex();

        btnCancel.Text = ResStr(2);
        Text = ResStr(3);

        // 設定
        trackBar.SetRange(ScrollWidthRange);
    }
    private void btnOk_Click(object sender, EventArgs e)
    {
        SetScrollWidthToRegistry();
        MsgBox.Show(ResStr(1), Program.Name, MsgBoxButtons.OK, MessageBoxIcon.Information);
        Close();
    }

    private void btnCancel_Click(object sender, EventArgs e)
    {
        Close();
    }

    private void trackBar_Scroll(object sender, TrackBarScrollEventArgs e)
    {
        Draw();
    }

    void Draw()
    {
        lblValue.Text = trackBar.First.Value.ToString();
    }

    private void ScrollWidthEditForm_Load(object sender, EventArgs e)
    {
        // The registry value is set before Draw so that the label matches the thumb when the
        // dialog opens.
        trackBar.First.Value = GetScrollWidthFromRegistry();
        Draw();
    }

    private double GetScrollWidthFromRegistry()
    {
        // 「スクロールバーの幅」のレジストリ値、初期値
        var str = Registry.GetValue(@"HKEY_CURRENT_USER\Control Panel\Desktop\WindowMetrics", "ScrollWidth", "-255")?.ToString() ?? "";
        // Worked example: "-255", also the fallback when the value is missing, gives -255 / -15 /
        // 17 = 1, and "-510" gives 2; the result is then checked against the track bar's range.
        var v = str.ToDbl(-255) / -15 / 17;
        v = ScrollWidthRange.ValidateValue(v);
        Program.AddLog(Current.Method, new { str, v }.GetDump());
        return v;
    }

    private void SetScrollWidthToRegistry()
    {
        var v = trackBar.First.Value;
        // Inverse of the read: 2 gives 2 * -15 * 17 = -510, and 1 gives -255.
        var v2 = (v * -15 * 17).Round().ToInt();
        Program.AddLog(Current.Method, new { v, v2 }.GetDump());
        AdminFuncSeq.SetScrollWidth(v2);
    }

    /// <summary>
    /// Same 1–3 range with 0.5 steps for the track bar and for the registry read.
    /// </summary>
    Range<double> ScrollWidthRange => new(1, 3, 0.5);

    private static string ResStr(int no) => Program.ResStr.Get(nameof(ScrollWidthEditForm), no);
}
