using System;
using System.Reflection;
using System.Windows.Forms;

namespace APPRON70
{
    /// <summary>
    /// Mono's DataGridView begins an edit on a click of the current cell, commits an edit without
    /// raising CellParsing, and keeps the typed text even when a CellValidating handler has called
    /// CancelEdit. Under Mono, Attach gives a card's grid what .NET does: only a key begins an
    /// edit, a cancelled edit gets its old value back, and a committed one raises CellParsing,
    /// whose e.Value the cell takes when ParsingApplied is set.
    /// </summary>
    internal static class MonoGrid
    {
        internal static readonly bool onMono = Type.GetType("Mono.Runtime") != null;
        private static readonly MethodInfo onCellParsing = typeof(DataGridView).GetMethod("OnCellParsing", BindingFlags.NonPublic | BindingFlags.Instance);

        internal static void Attach(DataGridView dgrid)
        {
            if (!onMono) return;
            object oldValue = null;
            bool cancelled = false;
            dgrid.CellBeginEdit += (sender, e) =>
            {
                // Mono also begins an edit when the current cell is clicked, where .NET's
                // EditOnKeystroke waits for a key.
                e.Cancel = Control.MouseButtons != MouseButtons.None;
                oldValue = dgrid[e.ColumnIndex, e.RowIndex].Value;
            };
            // Mono raises CellValidated between CellValidating and storing the typed value; a
            // CancelEdit in CellValidating has already left edit mode by then.
            dgrid.CellValidated += (sender, e) => cancelled = !dgrid.IsCurrentCellInEditMode;
            dgrid.CellEndEdit += (sender, e) =>
            {
                DataGridViewCell cell = dgrid[e.ColumnIndex, e.RowIndex];
                if (cancelled)
                {
                    cell.Value = oldValue;
                    return;
                }
                DataGridViewCellParsingEventArgs args = new DataGridViewCellParsingEventArgs(e.RowIndex, e.ColumnIndex, cell.Value, cell.ValueType, cell.InheritedStyle);
                onCellParsing.Invoke(dgrid, new object[] { args });
                if (args.ParsingApplied) cell.Value = args.Value;
            };
        }
    }
}
