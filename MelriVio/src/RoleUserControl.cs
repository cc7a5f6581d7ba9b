/*
 * Edits one Role entity through the designer's binding source and a set of property grids. Setting
 * Id loads the role from DataContext, Add creates and queues a new one, and Duplicate calls Add
 * and then copies another role's permission flags into it; each path ends in wirePropertyGrids,
 * which wraps the role and hands each settings group to its grid. For a system role,
 * wirePropertyGrids marks every settings property read-only, and OnDataChanged, raised from the
 * binding source's CurrentItemChanged, shows the system-role notice. Validation fills Name from
 * FriendlyName before saving and refuses deletion of system roles.
 */
using System;
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;
using MelriVio.Data;
using System.Reflection;
using MelriVio.Properties;

namespace MelriVio
{
	public partial class RoleUserControl : DataItemUserControl
	{
		public RoleUserControl()
		{
			InitializeComponent();
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false)]
		public Role Role
		{
			// The designer sets DataSource to typeof(Role), so this is null until Id or Add
			// assigns a real entity.
			get { return roleBindingSource.DataSource as Role; }
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false)]
		public override IEntity Entity
		{
			get { return Role; }
		}

		[DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		[Browsable(false)]
		public override int Id
		{
			get
			{
				// 0 stands for "no role loaded", matching the Id of an entity not yet saved.
				if (Role == null) return 0;
				return Role.Id;
			}
			set
			{
				// Returning early when the same Id is set again avoids reloading the entity and
				// rebuilding every grid.
				if (value == Id) return;

				var role = DataContext.Roles.Where(p => p.Id == value).FirstOrDefault();
				roleBindingSource.DataSource = role;

				wirePropertyGrids(role);
			}
		}

		/// <summary>
		/// A new RoleWrapper is built on every call, so the grids always show settings objects
		/// taken from the role passed in.
		/// </summary>
		private void wirePropertyGrids(Role role)
		{
			// The read-only flag lives on type-level cached attributes, so it applies to the
			// settings objects shown in the grids.
			var wrapper = new RoleWrapper(role);

			// All eleven groups get the same flag, so a system role is read-only in every tab and
			// any other role is editable in every tab.
			setReadOnly(wrapper.TabSettings, role.IsSystem);
			setReadOnly(wrapper.OrderSettings, role.IsSystem);
			setReadOnly(wrapper.CustomerSettings, role.IsSystem);
			setReadOnly(wrapper.AppointmentSettings, role.IsSystem);
			setReadOnly(wrapper.SupplierSettings, role.IsSystem);
			setReadOnly(wrapper.StockSettings, role.IsSystem);
			setReadOnly(wrapper.ServiceItemSettings, role.IsSystem);
			setReadOnly(wrapper.OtherSettings, role.IsSystem);
			setReadOnly(wrapper.TechnicianSettings, role.IsSystem);
			setReadOnly(wrapper.PaidOutSettings, role.IsSystem);
			setReadOnly(wrapper.ManagementSettings, role.IsSystem);

			// SelectedObject is assigned after setReadOnly so each grid builds its rows from the
			// attributes already changed.
			tabPropertyGrid.SelectedObject = wrapper.TabSettings;
			ordersPropertyGrid.SelectedObject = wrapper.OrderSettings;
			customersPropertyGrid.SelectedObject = wrapper.CustomerSettings;
			appointmentsPropertyGrid.SelectedObject = wrapper.AppointmentSettings;
			suppliersPropertyGrid.SelectedObject = wrapper.SupplierSettings;
			stockPropertyGrid.SelectedObject = wrapper.StockSettings;
			serviceItemsPropertyGrid.SelectedObject = wrapper.ServiceItemSettings;
			otherPropertyGrid.SelectedObject = wrapper.OtherSettings;
			techniciansPropertyGrid.SelectedObject = wrapper.TechnicianSettings;
			paidOutsPropertyGrid.SelectedObject = wrapper.PaidOutSettings;
			managementPropertyGrid.SelectedObject = wrapper.ManagementSettings;
		}

		/// <summary>
		/// For each public instance property of the settings object, this fetches the
		/// ReadOnlyAttribute that TypeDescriptor reports and overwrites its private flag by
		/// reflection, since the attribute exposes no setter.
		/// </summary>
		private void setReadOnly(object value, bool readOnly)
		{
			PropertyInfo[] properties = value.GetType().GetProperties(BindingFlags.Public | BindingFlags.Instance);

			PropertyDescriptor descriptor;
			ReadOnlyAttribute attribute;
			System.Reflection.FieldInfo fieldInfo;

			foreach (var property in properties)
			{
				descriptor = TypeDescriptor.GetProperties(value.GetType())[property.Name];
				attribute = (ReadOnlyAttribute)descriptor.Attributes[typeof(ReadOnlyAttribute)];
				// The first field name is looked up first; the second is the fallback for the
				// runtime named in the trailing comment.
				fieldInfo = attribute.GetType().GetField("isReadOnly", BindingFlags.NonPublic | BindingFlags.Instance)
					?? attribute.GetType().GetField("<IsReadOnly>k__BackingField", BindingFlags.NonPublic | BindingFlags.Instance); // Mono's name
				fieldInfo.SetValue(attribute, readOnly);
			}
		}

		public override string DisplayText
		{
			get
			{
				// The title uses Name rather than FriendlyName, and falls back to the base text
				// while no role is loaded.
				var item = roleBindingSource.DataSource as Role;
				if (item == null) return base.DisplayText;
				return item.Name;
			}
		}

		public override void Add()
		{
			var role = new Role();
			// The new role is tied to the current site before it is queued for insertion.
			role.SiteId = CurrentSite.Id;

			roleBindingSource.DataSource = role;
			// InsertOnSubmit only queues the insert; the row is written when the data context
			// submits its changes.
			DataContext.Roles.InsertOnSubmit(role);

			wirePropertyGrids(role);
		}

		public void Duplicate(int id)
		{
			var item = DataContext.Roles.Where(p => p.Id == id).FirstOrDefault();
			if (item == null) return;

			// Add replaces the bound role, so from here on Role refers to the new copy and item to
			// the source.
			Add();

			Role.AppointmentsCanCreate = item.AppointmentsCanCreate;
			Role.AppointmentsCanDelete = item.AppointmentsCanDelete;
			Role.AppointmentsCanEdit = item.AppointmentsCanEdit;
			Role.CustomersCanAcceptPayment = item.CustomersCanAcceptPayment;
			Role.CustomersCanApplyInterest = item.CustomersCanApplyInterest;
			Role.CustomersCanChangeAddress = item.CustomersCanChangeAddress;
			Role.CustomersCanChangeFinancials = item.CustomersCanChangeFinancials;
			Role.CustomersCanChangeName = item.CustomersCanChangeName;
			Role.CustomersCanChangeTelephone = item.CustomersCanChangeTelephone;
			Role.CustomersCanCreate = item.CustomersCanCreate;
			Role.CustomersCanDelete = item.CustomersCanDelete;
			Role.CustomersCanEdit = item.CustomersCanEdit;
			Role.CustomersShowAccountsReceivable = item.CustomersShowAccountsReceivable;
			Role.CustomersShowAppointments = item.CustomersShowAppointments;
			Role.CustomersShowOrders = item.CustomersShowOrders;
			Role.CustomersShowSalesHistory = item.CustomersShowSalesHistory;
			Role.CustomersShowServiceItems = item.CustomersShowServiceItems;
			Role.CustomersShowAccountHistoryReport = item.CustomersShowAccountHistoryReport;
			Role.CustomersShowAccountStatementsReport = item.CustomersShowAccountStatementsReport;
			Role.CustomersShowAgedListReport = item.CustomersShowAgedListReport;
			Role.CustomersShowChargeReport = item.CustomersShowChargeReport;
			Role.CustomersShowCreditReport = item.CustomersShowCreditReport;
			Role.CustomersShowListReport = item.CustomersShowListReport;
			Role.CustomersShowStatementReport = item.CustomersShowStatementReport;
			// Example: a source FriendlyName of "Cashier" gives "Cashier - Copy". Name is not
			// copied; OnBeforeSaveChanges fills it from this value.
			Role.FriendlyName = string.Format("{0} - {1}", item.FriendlyName, "Copy");
			Role.OrdersCanCreateEstimate = item.OrdersCanCreateEstimate;
			Role.OrdersCanCreateInvoice = item.OrdersCanCreateInvoice;
			Role.OrdersCanCreateOrder = item.OrdersCanCreateOrder;
			Role.OrdersCanCredit = item.OrdersCanCredit;
			Role.OrdersCanEditEstimate = item.OrdersCanEditEstimate;
			Role.OrdersCanEditOrder = item.OrdersCanEditOrder;
			Role.OrdersCanVoid = item.OrdersCanVoid;
			Role.OtherItemsCanCreate = item.OtherItemsCanCreate;
			Role.OtherItemsCanDelete = item.OtherItemsCanDelete;
			Role.OtherItemsCanEdit = item.OtherItemsCanEdit;
			Role.ServiceItemsCanCreate = item.ServiceItemsCanCreate;
			Role.ServiceItemsCanDelete = item.ServiceItemsCanDelete;
			Role.ServiceItemsCanEdit = item.ServiceItemsCanEdit;
			Role.ShowAppointmentsTab = item.ShowAppointmentsTab;
			Role.ShowCustomersTab = item.ShowCustomersTab;
			Role.ShowManagementTab = item.ShowManagementTab;
			Role.ShowOrdersTab = item.ShowOrdersTab;
			Role.ShowOtherTab = item.ShowOtherTab;
			Role.ShowServiceItemsTab = item.ShowServiceItemsTab;
			Role.ShowStockTab = item.ShowStockTab;
			Role.ShowSuppliersTab = item.ShowSuppliersTab;
			Role.ShowTechniciansTab = item.ShowTechniciansTab;
			Role.StockCanCreate = item.StockCanCreate;
			Role.StockCanDelete = item.StockCanDelete;
			Role.StockCanEdit = item.StockCanEdit;
			Role.SuppliersCanCreate = item.SuppliersCanCreate;
			Role.SuppliersCanDelete = item.SuppliersCanDelete;
			Role.SuppliersCanEdit = item.SuppliersCanEdit;
			Role.TechniciansCanCreate = item.TechniciansCanCreate;
			Role.TechniciansCanDelete = item.TechniciansCanDelete;
			Role.TechniciansCanEdit = item.TechniciansCanEdit;
			Role.PaidOutsCanCreate = item.PaidOutsCanCreate;
			Role.PaidOutsCanDelete = item.PaidOutsCanDelete;
			Role.PaidOutsCanEdit = item.PaidOutsCanEdit;

			// Add wired the grids to the role before the copy; rewiring builds a new wrapper so
			// the grids show the copied flags.
			wirePropertyGrids(Role);
		}

		private void roleBindingSource_CurrentItemChanged(object sender, EventArgs e)
		{
			// Any edit to the bound role, including the name box, which writes on every property
			// change, routes through OnDataChanged.
			OnDataChanged();
		}
		
		public override void ValidateItem()
		{
			if (Role == null) return;

			// Whitespace-only names are rejected as well as empty ones, before the base checks
			// run.
			if (string.IsNullOrWhiteSpace(Role.FriendlyName))
				throw new ValidationException(Resources.NameCannotBeEmpty);

			base.ValidateItem();
		}

		protected override void ValidateDelete()
		{
			// An Id of 0 means the role was never saved, so the system check and the base checks
			// are skipped.
			if (Role.Id == 0) return;

			if (Role.IsSystem)
				throw new ValidationException(string.Format(Resources.SystemItemCannotBeDeleted, Role.FriendlyName));

			base.ValidateDelete();
		}

		protected override void DeleteEntity()
		{
			// This only queues the delete on the data context; the base method then runs its own
			// deletion steps.
			DataContext.Roles.DeleteOnSubmit(Role);
			base.DeleteEntity();
		}

		protected override void OnBeforeSaveChanges(CancelEventArgs e)
		{
			// Example: a new role with FriendlyName "Front Desk" and no Name is saved with Name
			// "Front Desk". An existing Name is never overwritten.
			if (string.IsNullOrWhiteSpace(Role.Name))
				Role.Name = Role.FriendlyName;

			base.OnBeforeSaveChanges(e);
		}

		protected override void OnDataChanged()
		{
			// The notice panel follows the bound role, so it appears or disappears whenever the
			// data changes.
			systemPanel.Visible = Role.IsSystem;
			base.OnDataChanged();
		}
	}
}
