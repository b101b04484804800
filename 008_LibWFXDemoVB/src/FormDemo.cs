/*
 * Builds the guest grid: it adds ten columns in a fixed order, types the expiry and birthday
 * columns as DateTime and the rest as string, and gives each a display title. It then passes the
 * root namespace, assembly name, form name and grid by reference to GRID_SET_COLWIDTH. The END
 * button closes the form.
 */
using System;
using Xceed.Grid;

namespace LibWFXDemo_VB
{
    public partial class FormDemo
    {
        /// <summary>The in-house guest columns, at the widths remembered for this form.</summary>
        private void AddColumnToGrid()
        {
            string[] fields = { MG_RM, MG_FIRSTNAME, MG_LASTNAME, MG_PASSPORT, MG_DATE_EXPRY, MG_BIRTHDAY, MG_NATIONAL, MG_SEX, MG_GROUPCODE, MG_COMPANY };
            // Titles are matched to fields by index, so both arrays must keep the same length and
            // order; the loop runs to fields.Length, and a shorter titles array would throw
            // IndexOutOfRangeException.
            string[] titles = { "Room", "First Name", "Last Name", "Passport", "Date of Expiry", "Birthday", "Nationality", "Sex", "Group Code", "Company" };
            for (int i = 0; i < fields.Length; i++)
            {
                Column col = new Column(fields[i], fields[i] == MG_DATE_EXPRY || fields[i] == MG_BIRTHDAY ? typeof(DateTime) : typeof(string));
                col.Title = titles[i];
                Grid.Columns.Add(col);
            }
            // This runs after the loop, once all ten columns are in the grid; the values are
            // copied into locals because GRID_SET_COLWIDTH takes its arguments by ref.
            string argROOT_NAMESPACE = APP_ROOT_NAME;
            string argASSEMBLY_NAME = APP_ASSEMBLY_NAME;
            string argCLASS_NAME = this.Name;
            object argGrdControl = this.Grid;
            GRID_SET_COLWIDTH(ref argROOT_NAMESPACE, ref argASSEMBLY_NAME, ref argCLASS_NAME, ref argGrdControl);
        }

        /// <summary>END: closes the screen.</summary>
        private void Button1_Click(object sender, EventArgs e)
        {
            Close();
        }
    }
}
