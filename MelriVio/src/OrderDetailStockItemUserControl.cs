/*
 * Provides the stock-item variant of the same generic control. The overrides load an order's
 * lines, fill a line from a stock item, test whether a line has an item, and copy a line. Unlike
 * other items, the price depends on the current customer's price level.
 */
using System.Linq;
using MelriVio.Data;

namespace MelriVio
{
    public class OrderDetailStockItemUserControl : OrderDetailItemUserControl<OrderDetailStockItem, StockItem>
    {
        public OrderDetailStockItemUserControl()
            : base(new DataGridViewStockItemCell(), "StockItem", "Stock Item", "stock lines")
        {
            Name = "OrderDetailStockItemUserControl";
        }

        protected override IQueryable<OrderDetailStockItem> Lines(int orderHeaderId)
        {
            return DataContext.GetTable<OrderDetailStockItem>().Where(p => p.OrderHeaderId == orderHeaderId).OrderBy(p => p.SortOrder).ThenBy(p => p.Id);
        }

        /// <summary>
        /// The price is the selling price of the customer's price level (level 1 without one).
        /// </summary>
        protected override void Fill(OrderDetailStockItem line, StockItem item)
        {
            // Reads Customer once, so every price check below uses the same value.
            var customer = Customer;
            line.StockItem = item;
            line.Description = item.Name;
            line.Cost = item.OurCost;
            // Flags are tested from level 4 down, so the highest set flag wins. A customer with
            // both PriceLevel2 and PriceLevel4 set gets SellingPrice4. No customer, or no level
            // flag set, falls back to SellingPrice1.
            line.Price = customer == null ? item.SellingPrice1
                : customer.PriceLevel4 ? item.SellingPrice4
                : customer.PriceLevel3 ? item.SellingPrice3
                : customer.PriceLevel2 ? item.SellingPrice2 : item.SellingPrice1;
            line.SalesCategoryId = item.SalesCategoryId;
            ApplySalesCategory(line, item.SalesCategory);
        }

        protected override bool HasItem(OrderDetailStockItem line)
        {
            // Either the loaded entity or just its key counts as having an item.
            return line.StockItem != null || line.StockItemId != null;
        }

        protected override OrderDetailStockItem CopyItem(OrderDetailStockItem line)
        {
            // The copy keeps only the stock item key.
            return new OrderDetailStockItem { StockItemId = line.StockItemId };
        }
    }
}
