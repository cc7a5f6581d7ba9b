/*
 * Implements the other-item variant of the generic order detail item control. The base is given a
 * grid cell and label strings, and these overrides load an order's lines, fill a line from a
 * chosen item, test whether a line has an item, and copy a line.
 */
using System.Linq;
using MelriVio.Data;

namespace MelriVio
{
    public class OrderDetailOtherItemUserControl : OrderDetailItemUserControl<OrderDetailOtherItem, OtherItem>
    {
        public OrderDetailOtherItemUserControl()
            : base(new DataGridViewOtherItemCell(), "OtherItem", "Other Item", "other item lines")
        {
            Name = "OrderDetailOtherItemUserControl";
        }

        protected override IQueryable<OrderDetailOtherItem> Lines(int orderHeaderId)
        {
            // Id breaks ties, so lines with equal SortOrder still come back in a fixed order.
            return DataContext.GetTable<OrderDetailOtherItem>().Where(p => p.OrderHeaderId == orderHeaderId).OrderBy(p => p.SortOrder).ThenBy(p => p.Id);
        }

        protected override void Fill(OrderDetailOtherItem line, OtherItem item)
        {
            line.OtherItem = item;
            line.Description = item.Name;
            line.Cost = item.OurCost;
            // Other items always take SellingPrice1, with no customer price level applied.
            line.Price = item.SellingPrice1;
            line.SalesCategoryId = item.SalesCategoryId;
            ApplySalesCategory(line, item.SalesCategory);
        }

        protected override bool HasItem(OrderDetailOtherItem line)
        {
            // A line whose entity is not loaded still counts as having an item if its key is set.
            return line.OtherItem != null || line.OtherItemId != null;
        }

        protected override OrderDetailOtherItem CopyItem(OrderDetailOtherItem line)
        {
            // Only the item key is copied; description, cost, price and category are not.
            return new OrderDetailOtherItem { OtherItemId = line.OtherItemId };
        }
    }
}
