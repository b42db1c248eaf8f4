/*
 * Lets pages of a WinForms TabControl be hidden and shown again while keeping their original
 * order. The constructor records every page the control holds at that moment, in order, as
 * visible. SetVisible updates that record, removes hidden pages from the control, then walks the
 * visible pages in recorded order and reinserts any that are missing at their position. Pages are
 * looked up by reference against this fixed record.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Linq.Expressions;
using System.Windows.Forms;
using Ralvero.Common.Data;

namespace Ralvero.Common.UI
{
    public class TabPageManager
    {

        /// <summary>
        /// One entry per page, in the control's order at construction; the array is never resized.
        /// </summary>
        private TabPageInfo[] TabPageInfos { get; }

        private TabControl TabControl { get; }

        public TabPageManager(TabControl crl)
        {
            TabControl = crl;
            TabPageInfos = new TabPageInfo[TabControl.TabPages.Count];
            for (int i = 0; i < TabControl.TabPages.Count; i++)
            {
                TabPageInfos[i] = new TabPageInfo(TabControl.TabPages[i], true);
            }
        }

        public void SetVisible(TabPage page, bool visible)
        {
            SetVisible(PageToIndex(page), visible);
        }

        public void SetVisible(int index, bool visible)
        {
            // An unchanged flag returns early, skipping the relayout.
            if (TabPageInfos[index].Visible == visible) return;
            TabPageInfos[index].Visible = visible;
            List<TabPage> visibleList = new List<TabPage>();
            List<TabPage> invisibleList = new List<TabPage>();

            foreach (TabPageInfo item in TabPageInfos)
            {
                if (item.Visible)
                {
                    visibleList.Add(item.TabPage);
                }
                else
                {
                    invisibleList.Add(item.TabPage);
                }
            }

            // Layout stays suspended so all removals and insertions lay out once.
            TabControl.SuspendLayout();
            invisibleList.ForEach((TabPage page) =>
            {
                // A hidden page may already be gone from the control.
                if (!TabControl.TabPages.Contains(page)) return;
                TabControl.TabPages.Remove(page);
            });

            visibleList.ForEach(delegate(int i, TabPage page)
            {
                // Here i is the page's position among visible pages. Example: pages A,B,C with B
                // hidden; showing B gives slot 1 holding C, so B is inserted there, restoring
                // A,B,C.
                if(TabControl.TabPages.Cast<TabPage>().ToList().ContainsIndex(i)){
                    if (TabControl.TabPages[i] == page) return;
                    TabControl.TabPages.Insert(i, page);
                } else {
                    TabControl.TabPages.Add(page);
                }

            });

            TabControl.ResumeLayout();
        }

        public bool GetVisible(TabPage page)
        {
            return TabPageInfos[PageToIndex(page)].Visible;
        }

        public bool GetVisible(int index)
        {
            return TabPageInfos[index].Visible;
        }

        private int PageToIndex(TabPage page)
        {
            foreach (int index in TabPageInfos.Indexes())
            {
                if (TabPageInfos[index].TabPage == page) return index;
            }

            // Pages not recorded at construction end up here.
            throw Exceptions.ArgumentInvalid("page");
        }

        private class TabPageInfo
        {
            public TabPage TabPage { get; }

            public bool Visible { get; set; }

            public TabPageInfo(TabPage page, bool visible)
            {
                TabPage = page;
                Visible = visible;
            }
        }

    }

}
