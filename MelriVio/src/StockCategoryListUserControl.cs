/*
 * Lists stock categories with Id, name and Inactive columns, where each column's Tag names the
 * property it shows. Both the letter filter and search use FriendlyName, and search also uses
 * Name. The base list opens a StockCategoryForm or a StockCategoryUserControl through the two
 * factory methods.
 */
using System.Windows.Forms;
using MelriVio.Data;

namespace MelriVio
{
    public class StockCategoryListUserControl : EntityListUserControl<StockCategory>
    {
        private ColumnHeader idColumnHeader;
        private ColumnHeader nameColumnHeader;
        private ColumnHeader activeColumnHeader;

        public StockCategoryListUserControl()
        {
            InitializeComponent();
        }

        protected override string LetterProperty { get { return "FriendlyName"; } }

        protected override string[] SearchProperties { get { return new[] { "Name", "FriendlyName" }; } }

        /// <summary>
        /// Creating and deleting both depend on the same role flag as showing the categories.
        /// </summary>
        protected override bool CanCreate { get { return Core.AuthenticatedUser.Role.ManagementShowStockCategories; } }
        protected override bool CanDelete { get { return Core.AuthenticatedUser.Role.ManagementShowStockCategories; } }

        protected override DataItemForm CreateForm()
        {
            return new StockCategoryForm();
        }

        protected override DataItemUserControl CreateItemControl()
        {
            return new StockCategoryUserControl();
        }

        private void InitializeComponent()
        {
            this.idColumnHeader = new ColumnHeader();
            this.nameColumnHeader = new ColumnHeader();
            this.activeColumnHeader = new ColumnHeader();
            this.SuspendLayout();
            // 
            // column headers: Tag names the StockCategory property shown
            // 
            this.idColumnHeader.Tag = "Id";
            this.idColumnHeader.Text = "#";
            this.nameColumnHeader.Tag = "FriendlyName";
            this.nameColumnHeader.Text = "Name";
            this.nameColumnHeader.Width = 250;
            this.activeColumnHeader.Tag = "Inactive";
            this.activeColumnHeader.Text = "Active";
            this.listView.Columns.AddRange(new ColumnHeader[] {
            this.idColumnHeader,
            this.nameColumnHeader,
            this.activeColumnHeader});
            // 
            // StockCategoryListUserControl
            // 
            this.Name = "StockCategoryListUserControl";
            this.ResumeLayout(false);
        }
    }
}
