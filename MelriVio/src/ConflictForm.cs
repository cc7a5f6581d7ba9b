/*
 * Lists the change conflicts the DataContext holds after a failed submit, one row per conflicting
 * member and one row per object deleted elsewhere. Keep resolves each conflict in favour of local
 * values and saves again, returning OK. Discard overwrites local values with the database values
 * without saving, returning Cancel.
 */
using System;
using System.ComponentModel;
using System.Data.Linq;
using System.Windows.Forms;

namespace MelriVio
{
    /// <summary>
    /// Lists the optimistic-concurrency conflicts of DataContext's last SubmitChanges and resolves
    /// them: keep my changes (and save again) or reload the database values.
    /// </summary>
    public partial class ConflictForm : Form
    {
        public ConflictForm()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Must be set before ShowConflicts or either button is used.
        /// </summary>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public MelriVio.Data.DataContext DataContext { get; set; }

        /// <summary>
        /// Rebuilds the list from DataContext.ChangeConflicts, so it shows only what the last
        /// submit reported.
        /// </summary>
        public void ShowConflicts()
        {
            conflictsListView.Items.Clear();
            foreach (ObjectChangeConflict conflict in DataContext.ChangeConflicts)
            {
                string item = conflict.Object.GetType().Name;
                // A deleted row has no member values to compare, so it gets a single marker row.
                if (conflict.IsDeleted)
                {
                    conflictsListView.Items.Add(new ListViewItem(new[] { item, "(deleted by another user)", "", "" }));
                    continue;
                }
                foreach (MemberChangeConflict member in conflict.MemberConflicts)
                {
                    // Convert.ToString turns a null value into an empty string, so nulls show as
                    // blank cells.
                    conflictsListView.Items.Add(new ListViewItem(new[] { item, member.Member.Name,
                        Convert.ToString(member.CurrentValue), Convert.ToString(member.DatabaseValue) }));
                }
            }
        }

        private void keepButton_Click(object sender, EventArgs e)
        {
            // Passing true for autoResolveDeletes also settles conflicts over rows deleted by
            // another user.
            DataContext.ChangeConflicts.ResolveAll(RefreshMode.KeepChanges, true);
            // DialogResult is set only after this save returns, so the form closes after the
            // second save.
            DataContext.SubmitChanges(ConflictMode.ContinueOnConflict);
            DialogResult = DialogResult.OK;
        }

        private void reloadButton_Click(object sender, EventArgs e)
        {
            // Local edits to conflicting objects are replaced by database values; nothing is saved
            // here.
            DataContext.ChangeConflicts.ResolveAll(RefreshMode.OverwriteCurrentValues, true);
            DialogResult = DialogResult.Cancel;
        }
    }
}
