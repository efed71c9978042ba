using System;
using System.Collections;
using System.Windows.Forms;

namespace LandaLia
{
    /// <summary>
    /// Compares two ListViewItems on the text of the chosen column for ListViewSortingEx. When both
    /// texts parse as decimals the comparison is numeric, and otherwise it is case-insensitive
    /// text.
    /// </summary>
    public class ListViewColumnSorter : IComparer
    {
        //Specifies the column to be sorted 
        private int ColumnToSort;
        //Specifies the order in which to sort (i.e. 'Ascending'). 
        private SortOrder OrderOfSort;
        //Case insensitive comparer object 
        private CaseInsensitiveComparer ObjectCompare;

        //Class constructor.  Initializes various elements 
        public ListViewColumnSorter()
        {
            // Initialize the column to '0' 
            ColumnToSort = 0;

            // Initialize the sort order to 'none' 
            OrderOfSort = SortOrder.None;

            // Initialize the CaseInsensitiveComparer object 
            ObjectCompare = new CaseInsensitiveComparer();
        }

        // This method is inherited from the IComparer interface.  It compares the two objects passed using a case insensitive comparison. 

        public int Compare(object x, object y)
        {
            int compareResult;
            ListViewItem listviewX, listviewY;

            // Cast the objects to be compared to ListViewItem objects 
            listviewX = (ListViewItem)x;
            listviewY = (ListViewItem)y;

            // Compare the two items 
            try
            {
                // The text result is computed first and is kept when either side fails to parse,
                // so "10" against "abc" compares as text while "10" against "9" compares as
                // numbers.
                compareResult = ObjectCompare.Compare(listviewX.SubItems[ColumnToSort].Text, listviewY.SubItems[ColumnToSort].Text);
                decimal xValue;
                decimal yValue; 

                bool xSuccessful = Decimal.TryParse(listviewX.SubItems[ColumnToSort].Text, out xValue);
                bool ySuccessful = Decimal.TryParse(listviewY.SubItems[ColumnToSort].Text, out yValue);
                
                
                if (xSuccessful && ySuccessful)
                {
                    if (xValue > yValue)
                        compareResult = 1;
                    else if (xValue < yValue)
                        compareResult = -1; 
                    else
                        compareResult = 0; 
                }
                
                // With SortOrder.None, which is the starting order, every pair compares equal and
                // sorting leaves the items in place.
                if (OrderOfSort == SortOrder.Ascending)
                {
                    // Ascending sort is selected, return normal result of compare operation 
                    return compareResult;
                }

                if (OrderOfSort == SortOrder.Descending)
                {
                    // Descending sort is selected, return negative result of compare operation 
                    return (-compareResult);
                }

                return 0;
            }
            catch
            {
                // An item that has no subitem at ColumnToSort, such as a short row, throws on
                // SubItems, and the catch then makes that pair compare equal.
                return 0; 
            }
            
        }

        public int SortColumn
        {
            set { ColumnToSort = value; }
            get { return ColumnToSort; }
        }

        public SortOrder Order
        {
            set
            {
                OrderOfSort = value;
            }
            get
            {
                return OrderOfSort;
            }
        }
    }
}
