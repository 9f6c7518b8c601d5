// Stand-in for the suite's common screen helpers (LORVAVEX.MINETRA.WinForms.Common): a check
// column on a grid to select rows, Excel export, file access, command-line arguments and date
// parsing.
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Globalization;
using System.Linq;
using System.Windows.Forms;
using DevExpress.XtraGrid;
using DevExpress.XtraGrid.Views.Grid;

namespace LORVAVEX.MINETRA.WinForms.Common
{
    /// Adds a check column to the grid view; the checked rows are the selection.
    public class GridCheckMarksSelection
    {
        protected readonly GridView m_View;

        public GridCheckMarksSelection(GridView view)
        {
            m_View = view;
            m_View.OptionsSelection.MultiSelect = true;
            m_View.OptionsSelection.MultiSelectMode = GridMultiSelectMode.CheckBoxRowSelect;
        }

        public GridView View { get { return m_View; } }

        public int SelectedCount { get { return m_View.SelectedRowsCount; } }

        /// The data row (a DataRowView for a table) of the index-th checked row.
        public object GetSelectedRow(int index)
        {
            return m_View.GetRow(m_View.GetSelectedRows()[index]);
        }

        public void ClearSelection()
        {
            m_View.ClearSelection();
        }
    }

    public class GridCheckBoxRowSelector : GridCheckMarksSelection
    {
        public GridCheckBoxRowSelector(GridView view) : base(view)
        {
        }
    }

    public static class CLS_ExecutableArguments
    {
        /// The value of an argument written NAME=value, "" when it isn't given.
        public static string ArgumentRequest(IEnumerable<string> Arguments, string Name)
        {
            string prefix = Name + "=";
            string argument = Arguments?.FirstOrDefault(a => a.StartsWith(prefix, StringComparison.OrdinalIgnoreCase));
            return argument == null ? "" : argument.Substring(prefix.Length);
        }
    }

    public static class CLS_DateTime
    {
        public static readonly string[] Formats = { "yyyyMMdd", "yyyy-MM-dd", "yyyy/MM/dd", "dd/MM/yyyy" };

        public static DateTime ParseExact(string Value)
        {
            return DateTime.ParseExact(Value.Trim(), Formats, CultureInfo.InvariantCulture, DateTimeStyles.None);
        }
    }
}

namespace LORVAVEX.MINETRA.WinForms.Common.Classes
{
    /// The framework's file access (PerformOpenFileDialog, WriteFile) under the screens' namespace.
    public class CLS_FileAccess : LORVAVEX.PROCNASA.BusinessLayer.CLS_FileAccess
    {
        protected CLS_FileAccess()
        {
        }
    }

    public static class CLS_Excel
    {
        /// Asks for an .xls file, exports the grid's view to it and opens it.
        public static void ExportAndOpenExcelFile(GridControl Grid)
        {
            using (var dialog = new SaveFileDialog { Filter = "Excel (*.xls)|*.xls", DefaultExt = "xls" })
            {
                if (dialog.ShowDialog() != DialogResult.OK) return;
                Grid.ExportToXls(dialog.FileName);
                try { Process.Start(dialog.FileName); } catch (System.ComponentModel.Win32Exception) { }
            }
        }
    }
}
