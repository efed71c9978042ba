/*
 * A ListView that sorts its rows by whichever column header is clicked, using one shared
 * ListViewColumnSorter. It fills itself from either an ArrayList of strings or the first table of
 * a DataSet. Assigning either data-source property clears the items and refills them. Column
 * clicks set the sorter's column and direction before calling Sort. The checked rows can be read
 * back as one comma-joined string or as a list of their texts.
 */
using System;
using System.Windows.Forms;
using System.Collections;
using System.Data;

namespace LandaLia
{
    public class ListViewSortingEx : ListView
    {
        private ListViewColumnSorter lvwColumnSorter;
        ArrayList dataSource;
        DataSet ds;

        public ListViewSortingEx()
        {
            // The same sorter instance becomes ListViewItemSorter, so the column and order that
            // OnColumnClick writes into it take effect on the next Sort.
            lvwColumnSorter = new ListViewColumnSorter();
            this.DoubleBuffered = true;
            this.ListViewItemSorter = lvwColumnSorter; 
        }

        protected override void OnColumnClick(ColumnClickEventArgs e)
        {
            // Clicking the already sorted column flips its direction, and any other state,
            // including the initial None, becomes Ascending. The sorter starts at column 0 with
            // None, so the first click on column 0 sorts it ascending and a second click sorts it
            // descending.
            if (e.Column == lvwColumnSorter.SortColumn)
            {
                if (lvwColumnSorter.Order == SortOrder.Ascending)
                {
                    lvwColumnSorter.Order = SortOrder.Descending;
                }
                else
                {
                    lvwColumnSorter.Order = SortOrder.Ascending;
                }
            }
            else
            {
                // A newly chosen column always starts ascending.
                lvwColumnSorter.SortColumn = e.Column;
                lvwColumnSorter.Order = SortOrder.Ascending;
            }

            this.Sort();
            base.OnColumnClick(e); 
        }

        protected override void OnDrawColumnHeader(DrawListViewColumnHeaderEventArgs e)
        {
            base.OnDrawColumnHeader(e);
        }

        void FillItems(ArrayList datasource)
        {
            if (dataSource != null)
            {
                foreach (string item in datasource)
                {
                    this.Items.Add(item);
                }
            }
        }


        void FillItems(DataSet datasource)
        {
            if (datasource != null)
            {
                // With two or more columns, column 0 is skipped: column 1 becomes the item text
                // and columns 2 onward become sub-items, so a row (7, "Ann", "Lee") shows "Ann"
                // and "Lee". With a single column, its value is the text. Only Tables[0] is read.
                if (datasource.Tables[0].Columns.Count >= 2)
                {
                    for (int i = 0; i < ds.Tables[0].Rows.Count; i++)
                    {
                        ListViewItem item = new ListViewItem();
                        item.Text = ds.Tables[0].Rows[i][1].ToString();

                        for (int j = 2; j < datasource.Tables[0].Columns.Count; j++)
                            item.SubItems.Add(ds.Tables[0].Rows[i][j].ToString());

                        this.Items.Add(item); 
                    }
                }
                else
                {
                    for (int i = 0; i < ds.Tables[0].Rows.Count; i++)
                    {
                        ListViewItem item = new ListViewItem();
                        item.Text = ds.Tables[0].Rows[i][0].ToString();
                        this.Items.Add(item);
                    }
                }
            }
        }

        string getSelectedItemsString()
        {
            string Items = "";
            ListView.CheckedListViewItemCollection coll = this.CheckedItems;
            // Joins every checked text but the last with ", " and then appends the last with a
            // trailing space. Checked "a", "b", "c" give "a, b, c ", and with nothing checked the
            // result is an empty string.
            for (int i = 0; i < coll.Count - 1; i++)
                Items += coll[i].Text + ", ";

            if (coll.Count - 1 >= 0)
                Items += coll[coll.Count - 1].Text + " ";

            return Items;
        }

        ArrayList getSelectedItemsTexts()
        {
            ArrayList Items = new ArrayList();
            ListView.CheckedListViewItemCollection coll = this.CheckedItems;
            for (int i = 0; i < coll.Count; i++)
                Items.Add(coll[i].Text);

            return Items;
        }

        [System.ComponentModel.DefaultValue(typeof(ArrayList), "null")]
        public ArrayList DataSource_ArrayList
        {
            get { return dataSource; }
            set 
            { 
                dataSource = value;
                // Clearing first keeps rows from an earlier source out of the refilled list.
                this.Items.Clear();
                FillItems(dataSource);
            }
        }

        public string GetCheckedItemsString
        {
            get { return getSelectedItemsString(); }
        }

        public ArrayList GetCheckedItemsArray
        {
            get { return getSelectedItemsTexts(); }
        }


        [System.ComponentModel.DefaultValue(typeof(DataSet), "null")]
        public DataSet DataSource_DataSet
        {
            get { return ds; }
            set 
            { 
                ds = value;
                this.Items.Clear();
                FillItems(ds);
            }
        }

     
    }
}
