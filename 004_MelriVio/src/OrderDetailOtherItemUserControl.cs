using System.Linq;
using MelriVio.Data;

namespace MelriVio
{
    public class OrderDetailOtherItemUserControl : OrderDetailItemUserControl<OrderDetailOtherItem, OtherItem>
    {
        public OrderDetailOtherItemUserControl()
            : base(new DataGridViewOtherItemCell(), "OtherItem", "Other Item")
        {
            Name = "OrderDetailOtherItemUserControl";
        }

        protected override IQueryable<OrderDetailOtherItem> Lines(int orderHeaderId)
        {
            return DataContext.GetTable<OrderDetailOtherItem>().Where(p => p.OrderHeaderId == orderHeaderId).OrderBy(p => p.SortOrder).ThenBy(p => p.Id);
        }

        protected override OrderDetailOtherItem NewLine(OrderDetailOtherItem previous)
        {
            return new OrderDetailOtherItem { OrderHeaderId = Id, Units = 1, TechnicianId = previous == null ? null : previous.TechnicianId };
        }

        protected override void FixOrderHeaderId(OrderDetailOtherItem line, int orderHeaderId)
        {
            if (line.OrderHeaderId == 0)
                line.OrderHeaderId = orderHeaderId;
        }

        protected override void Fill(OrderDetailOtherItem line, OtherItem item)
        {
            line.OtherItem = item;
            line.Description = item.Name;
            line.Cost = item.OurCost;
            line.Price = item.SellingPrice1;
            line.SalesCategoryId = item.SalesCategoryId;
            ApplySalesCategory(line, item.SalesCategory);
        }

        protected override void ValidateLine(OrderDetailOtherItem line)
        {
            if (line.OtherItem == null && line.OtherItemId == null)
                throw new ValidationException("One or more other item lines have no other item.");
            if (string.IsNullOrWhiteSpace(line.Description))
                throw new ValidationException("One or more other item lines have no description.");
            if (line.SalesCategoryId == 0)
                throw new ValidationException("One or more other item lines have no sales category.");
        }

        protected override OrderDetailOtherItem Copy(OrderDetailOtherItem line, int sign)
        {
            return new OrderDetailOtherItem
            {
                OrderHeaderId = Id,
                OtherItemId = line.OtherItemId,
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
