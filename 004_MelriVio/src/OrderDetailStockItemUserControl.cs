using System.Linq;
using MelriVio.Data;

namespace MelriVio
{
    public class OrderDetailStockItemUserControl : OrderDetailItemUserControl<OrderDetailStockItem, StockItem>
    {
        public OrderDetailStockItemUserControl()
            : base(new DataGridViewStockItemCell(), "StockItem", "Stock Item")
        {
            Name = "OrderDetailStockItemUserControl";
        }

        protected override IQueryable<OrderDetailStockItem> Lines(int orderHeaderId)
        {
            return DataContext.GetTable<OrderDetailStockItem>().Where(p => p.OrderHeaderId == orderHeaderId).OrderBy(p => p.SortOrder).ThenBy(p => p.Id);
        }

        protected override OrderDetailStockItem NewLine(OrderDetailStockItem previous)
        {
            return new OrderDetailStockItem { OrderHeaderId = Id, Units = 1, TechnicianId = previous == null ? null : previous.TechnicianId };
        }

        protected override void FixOrderHeaderId(OrderDetailStockItem line, int orderHeaderId)
        {
            if (line.OrderHeaderId == 0)
                line.OrderHeaderId = orderHeaderId;
        }

        /// <summary>
        /// The price is the selling price of the customer's price level (level 1 without one).
        /// </summary>
        protected override void Fill(OrderDetailStockItem line, StockItem item)
        {
            var customer = Customer;
            line.StockItem = item;
            line.Description = item.Name;
            line.Cost = item.OurCost;
            line.Price = customer == null ? item.SellingPrice1
                : customer.PriceLevel4 ? item.SellingPrice4
                : customer.PriceLevel3 ? item.SellingPrice3
                : customer.PriceLevel2 ? item.SellingPrice2 : item.SellingPrice1;
            line.SalesCategoryId = item.SalesCategoryId;
            ApplySalesCategory(line, item.SalesCategory);
        }

        protected override void ValidateLine(OrderDetailStockItem line)
        {
            if (line.StockItem == null && line.StockItemId == null)
                throw new ValidationException("One or more stock lines have no stock item.");
            if (string.IsNullOrWhiteSpace(line.Description))
                throw new ValidationException("One or more stock lines have no description.");
            if (line.SalesCategoryId == 0)
                throw new ValidationException("One or more stock lines have no sales category.");
        }

        protected override OrderDetailStockItem Copy(OrderDetailStockItem line, int sign)
        {
            return new OrderDetailStockItem
            {
                OrderHeaderId = Id,
                StockItemId = line.StockItemId,
                SalesCategoryId = line.SalesCategoryId,
                TechnicianId = line.TechnicianId,
                Description = line.Description,
                Units = sign * line.Units,
                Price = line.Price,
                DiscountPercent = line.DiscountPercent,
                LineTotal = sign * line.LineTotal,
                Cost = line.Cost,
                Tax1 = line.Tax1,
                Tax2 = line.Tax2,
                ShopSupplies = line.ShopSupplies,
                SortOrder = line.SortOrder
            };
        }
    }
}
