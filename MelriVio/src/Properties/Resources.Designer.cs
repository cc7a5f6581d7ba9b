namespace MelriVio.Properties {
    /// <summary>
    ///   A strongly-typed resource class, for looking up localized strings, etc.
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    internal class Resources {
        
        private static global::System.Resources.ResourceManager resourceMan;
        
        private static global::System.Globalization.CultureInfo resourceCulture;
        
        internal Resources() {
        }
        
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Resources.ResourceManager ResourceManager {
            get {
                if (object.ReferenceEquals(resourceMan, null)) {
                    global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("MelriVio.Properties.Resources", typeof(Resources).Assembly);
                    resourceMan = temp;
                }
                return resourceMan;
            }
        }
        
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Globalization.CultureInfo Culture {
            get {
                return resourceCulture;
            }
            set {
                resourceCulture = value;
            }
        }

        private static global::System.Drawing.Bitmap GetBitmap(string name) {
            return (global::System.Drawing.Bitmap)ResourceManager.GetObject(name, resourceCulture);
        }
        internal static global::System.Drawing.Bitmap _112_RefreshArrow_Blue_16x16_72 => GetBitmap("_112_RefreshArrow_Blue_16x16_72");
        internal static global::System.Drawing.Bitmap _112_RefreshArrow_Blue_32x32_72 => GetBitmap("_112_RefreshArrow_Blue_32x32_72");
        internal static string AccountReceivablesGroupText => ResourceManager.GetString("AccountReceivablesGroupText", resourceCulture);
        internal static string ActionsGroupText => ResourceManager.GetString("ActionsGroupText", resourceCulture);
        internal static string ActiveButtonText => ResourceManager.GetString("ActiveButtonText", resourceCulture);
        internal static string AdditionalFeeListButtonText => ResourceManager.GetString("AdditionalFeeListButtonText", resourceCulture);
        internal static global::System.Drawing.Bitmap Alerts => GetBitmap("Alerts");
        internal static string AllButtonText => ResourceManager.GetString("AllButtonText", resourceCulture);
        internal static string AllCustomersText => ResourceManager.GetString("AllCustomersText", resourceCulture);
        internal static string AllOrdersButtonText => ResourceManager.GetString("AllOrdersButtonText", resourceCulture);
        internal static string AppointmentsGroupText => ResourceManager.GetString("AppointmentsGroupText", resourceCulture);
        internal static string AppointmentsTabText => ResourceManager.GetString("AppointmentsTabText", resourceCulture);
        internal static global::System.Drawing.Bitmap Asterick_16x16 => GetBitmap("Asterick_16x16");
        internal static string BalanceForwardButtonText => ResourceManager.GetString("BalanceForwardButtonText", resourceCulture);
        internal static global::System.Drawing.Bitmap base_asterick_32 => GetBitmap("base_asterick_32");
        internal static global::System.Drawing.Bitmap base_binoculars_32 => GetBitmap("base_binoculars_32");
        internal static global::System.Drawing.Bitmap base_calendar_32 => GetBitmap("base_calendar_32");
        internal static global::System.Drawing.Bitmap base_checkmark_32 => GetBitmap("base_checkmark_32");
        internal static global::System.Drawing.Bitmap base_interest_32x32 => GetBitmap("base_interest_32x32");
        internal static global::System.Drawing.Bitmap base_mag_glass_32x32 => GetBitmap("base_mag_glass_32x32");
        internal static global::System.Drawing.Bitmap base_plus_sign_32 => GetBitmap("base_plus_sign_32");
        internal static global::System.Drawing.Bitmap BaseProperties_32x32 => GetBitmap("BaseProperties_32x32");
        internal static global::System.Drawing.Bitmap box_16x16 => GetBitmap("box_16x16");
        internal static global::System.Drawing.Bitmap box_32x32 => GetBitmap("box_32x32");
        internal static global::System.Drawing.Bitmap bulleted_list_options => GetBitmap("bulleted_list_options");
        internal static global::System.Drawing.Bitmap Calendar_scheduleHS => GetBitmap("Calendar_scheduleHS");
        internal static global::System.Drawing.Bitmap Cancel_Estimate_32x32 => GetBitmap("Cancel_Estimate_32x32");
        internal static string CancelEstimatesButtonText => ResourceManager.GetString("CancelEstimatesButtonText", resourceCulture);
        internal static string CancelledEstimatesButtonText => ResourceManager.GetString("CancelledEstimatesButtonText", resourceCulture);
        internal static string CannotCreditTwice => ResourceManager.GetString("CannotCreditTwice", resourceCulture);
        internal static string CategoriesButtonText => ResourceManager.GetString("CategoriesButtonText", resourceCulture);
        internal static string ChangeDatabaseConnection => ResourceManager.GetString("ChangeDatabaseConnection", resourceCulture);
        internal static string ChangeDefaultAdminPassword => ResourceManager.GetString("ChangeDefaultAdminPassword", resourceCulture);
        internal static string ChangePassword => ResourceManager.GetString("ChangePassword", resourceCulture);
        internal static string CheckoutButtonText => ResourceManager.GetString("CheckoutButtonText", resourceCulture);
        internal static global::System.Drawing.Bitmap clear_16x16 => GetBitmap("clear_16x16");
        internal static string ClearFindButtonText => ResourceManager.GetString("ClearFindButtonText", resourceCulture);
        internal static string CommonGroupText => ResourceManager.GetString("CommonGroupText", resourceCulture);
        internal static string CompleteButtonText => ResourceManager.GetString("CompleteButtonText", resourceCulture);
        internal static string ConfirmCancelEstimateText => ResourceManager.GetString("ConfirmCancelEstimateText", resourceCulture);
        internal static string ConfirmCompleteOrderText => ResourceManager.GetString("ConfirmCompleteOrderText", resourceCulture);
        internal static string ConfirmConvertEstimateText => ResourceManager.GetString("ConfirmConvertEstimateText", resourceCulture);
        internal static string ConfirmConvertZeroEstimateText => ResourceManager.GetString("ConfirmConvertZeroEstimateText", resourceCulture);
        internal static string ConfirmCreditText => ResourceManager.GetString("ConfirmCreditText", resourceCulture);
        internal static string ConfirmDeleteItemText => ResourceManager.GetString("ConfirmDeleteItemText", resourceCulture);
        internal static string ConfirmDeleteMultipleItemsText => ResourceManager.GetString("ConfirmDeleteMultipleItemsText", resourceCulture);
        internal static string ConvertedEstimatesButtonText => ResourceManager.GetString("ConvertedEstimatesButtonText", resourceCulture);
        internal static global::System.Drawing.Bitmap ConvertToOrder_32x32 => GetBitmap("ConvertToOrder_32x32");
        internal static string CounterFormat => ResourceManager.GetString("CounterFormat", resourceCulture);
        internal static string CreditCardListButtonText => ResourceManager.GetString("CreditCardListButtonText", resourceCulture);
        internal static string CreditOrderButtonText => ResourceManager.GetString("CreditOrderButtonText", resourceCulture);
        internal static global::System.Drawing.Bitmap currency_dollar => GetBitmap("currency_dollar");
        internal static global::System.Drawing.Bitmap Cursor_16x16 => GetBitmap("Cursor_16x16");
        internal static global::System.Drawing.Bitmap Customer_16x16 => GetBitmap("Customer_16x16");
        internal static global::System.Drawing.Bitmap Customer_32x32 => GetBitmap("Customer_32x32");
        internal static string CustomerAccountHistoryButtonText => ResourceManager.GetString("CustomerAccountHistoryButtonText", resourceCulture);
        internal static string CustomerAccountHistoryReportDescription => ResourceManager.GetString("CustomerAccountHistoryReportDescription", resourceCulture);
        internal static string CustomerAccountStatementsButtonText => ResourceManager.GetString("CustomerAccountStatementsButtonText", resourceCulture);
        internal static string CustomerAccountStatementsReportDescription => ResourceManager.GetString("CustomerAccountStatementsReportDescription", resourceCulture);
        internal static string CustomerAgedListButtonText => ResourceManager.GetString("CustomerAgedListButtonText", resourceCulture);
        internal static string CustomerAgedListReportDescription => ResourceManager.GetString("CustomerAgedListReportDescription", resourceCulture);
        internal static string CustomerChargesButtonText => ResourceManager.GetString("CustomerChargesButtonText", resourceCulture);
        internal static string CustomerChargesReportDescription => ResourceManager.GetString("CustomerChargesReportDescription", resourceCulture);
        internal static string CustomerCopyText => ResourceManager.GetString("CustomerCopyText", resourceCulture);
        internal static string CustomerCreditButtonText => ResourceManager.GetString("CustomerCreditButtonText", resourceCulture);
        internal static string CustomerCreditReportDescription => ResourceManager.GetString("CustomerCreditReportDescription", resourceCulture);
        internal static string CustomerListButtonText => ResourceManager.GetString("CustomerListButtonText", resourceCulture);
        internal static string CustomerListReportDescription => ResourceManager.GetString("CustomerListReportDescription", resourceCulture);
        internal static string CustomerOutstandingChargeListButton => ResourceManager.GetString("CustomerOutstandingChargeListButton", resourceCulture);
        internal static string CustomerOutstandingChargeListDescription => ResourceManager.GetString("CustomerOutstandingChargeListDescription", resourceCulture);
        internal static string CustomersTabText => ResourceManager.GetString("CustomersTabText", resourceCulture);
        internal static string CustomerStatementsButtonText => ResourceManager.GetString("CustomerStatementsButtonText", resourceCulture);
        internal static string CustomerStatementsReportDescription => ResourceManager.GetString("CustomerStatementsReportDescription", resourceCulture);
        internal static string CustomFieldsButtonText => ResourceManager.GetString("CustomFieldsButtonText", resourceCulture);
        internal static string DatabaseSchemaInvalid => ResourceManager.GetString("DatabaseSchemaInvalid", resourceCulture);
        internal static string DatabaseSchemaOutOfDate => ResourceManager.GetString("DatabaseSchemaOutOfDate", resourceCulture);
        internal static string DatabaseSchemaTooNew => ResourceManager.GetString("DatabaseSchemaTooNew", resourceCulture);
        internal static global::System.Drawing.Bitmap decode => GetBitmap("decode");
        internal static string DecodeSerialNumberText => ResourceManager.GetString("DecodeSerialNumberText", resourceCulture);
        internal static global::System.Drawing.Bitmap Delete_black_32x32 => GetBitmap("Delete_black_32x32");
        internal static string DeleteButtonText => ResourceManager.GetString("DeleteButtonText", resourceCulture);
        internal static global::System.Drawing.Bitmap DeleteHS => GetBitmap("DeleteHS");
        internal static string DisplayGroupText => ResourceManager.GetString("DisplayGroupText", resourceCulture);
        internal static global::System.Drawing.Bitmap down => GetBitmap("down");
        internal static global::System.Drawing.Bitmap down_chevron_16x16 => GetBitmap("down_chevron_16x16");
        internal static global::System.Drawing.Bitmap Duplicate_Estimate_32x32 => GetBitmap("Duplicate_Estimate_32x32");
        internal static global::System.Drawing.Bitmap Duplicate_Order_32x32 => GetBitmap("Duplicate_Order_32x32");
        internal static string DuplicateButtonText => ResourceManager.GetString("DuplicateButtonText", resourceCulture);
        internal static global::System.Drawing.Bitmap Edit_UndoHS => GetBitmap("Edit_UndoHS");
        internal static global::System.Drawing.Bitmap EditTableHS => GetBitmap("EditTableHS");
        internal static string EntityTabText => ResourceManager.GetString("EntityTabText", resourceCulture);
        internal static global::System.Drawing.Bitmap Filter2HS => GetBitmap("Filter2HS");
        internal static string FilteredText => ResourceManager.GetString("FilteredText", resourceCulture);
        internal static string FindButtonText => ResourceManager.GetString("FindButtonText", resourceCulture);
        internal static string FindGroupText => ResourceManager.GetString("FindGroupText", resourceCulture);
        internal static global::System.Drawing.Bitmap FindHS => GetBitmap("FindHS");
        internal static global::System.Drawing.Bitmap Flag_blueHS => GetBitmap("Flag_blueHS");
        internal static global::System.Drawing.Bitmap Folder => GetBitmap("Folder");
        internal static string GoToButtonText => ResourceManager.GetString("GoToButtonText", resourceCulture);
        internal static global::System.Drawing.Bitmap GoToNextHS => GetBitmap("GoToNextHS");
        internal static global::System.Drawing.Bitmap green_checkmark_32 => GetBitmap("green_checkmark_32");
        internal static global::System.Drawing.Bitmap High_Priority_16x16 => GetBitmap("High_Priority_16x16");
        internal static string HighImportanceButtonText => ResourceManager.GetString("HighImportanceButtonText", resourceCulture);
        internal static string HomeTabText => ResourceManager.GetString("HomeTabText", resourceCulture);
        internal static string InactiveButtonText => ResourceManager.GetString("InactiveButtonText", resourceCulture);
        internal static global::System.Drawing.Bitmap info_16x16 => GetBitmap("info_16x16");
        internal static string InitialSetupText => ResourceManager.GetString("InitialSetupText", resourceCulture);
        internal static string InterestButtonText => ResourceManager.GetString("InterestButtonText", resourceCulture);
        internal static string InvalidLicence => ResourceManager.GetString("InvalidLicence", resourceCulture);
        internal static string InvalidSelectionText => ResourceManager.GetString("InvalidSelectionText", resourceCulture);
        internal static string InvoicedOrdersButtonText => ResourceManager.GetString("InvoicedOrdersButtonText", resourceCulture);
        internal static global::System.Drawing.Bitmap IssueTracking_32x32 => GetBitmap("IssueTracking_32x32");
        internal static string ItemsText => ResourceManager.GetString("ItemsText", resourceCulture);
        internal static string LabourListButtonText => ResourceManager.GetString("LabourListButtonText", resourceCulture);
        internal static string LabourPriceChangeButtonText => ResourceManager.GetString("LabourPriceChangeButtonText", resourceCulture);
        internal static string LicenceExpired => ResourceManager.GetString("LicenceExpired", resourceCulture);
        internal static global::System.Drawing.Bitmap List => GetBitmap("List");
        internal static string ListsGroupText => ResourceManager.GetString("ListsGroupText", resourceCulture);
        internal static string LoadingText => ResourceManager.GetString("LoadingText", resourceCulture);
        internal static global::System.Drawing.Bitmap Low_Priority_16x16 => GetBitmap("Low_Priority_16x16");
        internal static string LowImportanceButtonText => ResourceManager.GetString("LowImportanceButtonText", resourceCulture);
        internal static string ManagementInspectionsDueButtonText => ResourceManager.GetString("ManagementInspectionsDueButtonText", resourceCulture);
        internal static string ManagementInspectionsDueReportDescription => ResourceManager.GetString("ManagementInspectionsDueReportDescription", resourceCulture);
        internal static string ManagementLabourCodeListButtonText => ResourceManager.GetString("ManagementLabourCodeListButtonText", resourceCulture);
        internal static string ManagementLabourCodeListReportDescription => ResourceManager.GetString("ManagementLabourCodeListReportDescription", resourceCulture);
        internal static string ManagementReconciliationButtonText => ResourceManager.GetString("ManagementReconciliationButtonText", resourceCulture);
        internal static string ManagementReconciliationReportDescription => ResourceManager.GetString("ManagementReconciliationReportDescription", resourceCulture);
        internal static string ManagementSalesCategoryListButtonText => ResourceManager.GetString("ManagementSalesCategoryListButtonText", resourceCulture);
        internal static string ManagementSalesCategoryListReportDescription => ResourceManager.GetString("ManagementSalesCategoryListReportDescription", resourceCulture);
        internal static string ManagementTabText => ResourceManager.GetString("ManagementTabText", resourceCulture);
        internal static string ManagementUnresolvedAttentionItemsButtonText => ResourceManager.GetString("ManagementUnresolvedAttentionItemsButtonText", resourceCulture);
        internal static string ManagementUnresolvedAttentionItemsReportDescription => ResourceManager.GetString("ManagementUnresolvedAttentionItemsReportDescription", resourceCulture);
        internal static string ManagementVoidsButtonText => ResourceManager.GetString("ManagementVoidsButtonText", resourceCulture);
        internal static string ManagementVoidsReportDescription => ResourceManager.GetString("ManagementVoidsReportDescription", resourceCulture);
        internal static global::System.Drawing.Bitmap MelriVio_Logo_16x16 => GetBitmap("MelriVio_Logo_16x16");
        internal static string MoreItemsText => ResourceManager.GetString("MoreItemsText", resourceCulture);
        internal static string MustChangePasswordText => ResourceManager.GetString("MustChangePasswordText", resourceCulture);
        internal static string NameCannotBeEmpty => ResourceManager.GetString("NameCannotBeEmpty", resourceCulture);
        internal static global::System.Drawing.Bitmap New_Items_32x32 => GetBitmap("New_Items_32x32");
        internal static string NewAppointmentButtonText => ResourceManager.GetString("NewAppointmentButtonText", resourceCulture);
        internal static string NewButtonText => ResourceManager.GetString("NewButtonText", resourceCulture);
        internal static string NewCustomerButtonText => ResourceManager.GetString("NewCustomerButtonText", resourceCulture);
        internal static string NewGroupText => ResourceManager.GetString("NewGroupText", resourceCulture);
        internal static string NewInteractionText => ResourceManager.GetString("NewInteractionText", resourceCulture);
        internal static string NewItemsButtonText => ResourceManager.GetString("NewItemsButtonText", resourceCulture);
        internal static string NewOtherItemButtonText => ResourceManager.GetString("NewOtherItemButtonText", resourceCulture);
        internal static string NewServiceItemButtonText => ResourceManager.GetString("NewServiceItemButtonText", resourceCulture);
        internal static string NewStockItemButtonText => ResourceManager.GetString("NewStockItemButtonText", resourceCulture);
        internal static string NewSupplierButtonText => ResourceManager.GetString("NewSupplierButtonText", resourceCulture);
        internal static string NewTechnicianButtonText => ResourceManager.GetString("NewTechnicianButtonText", resourceCulture);
        internal static string OpenButtonText => ResourceManager.GetString("OpenButtonText", resourceCulture);
        internal static global::System.Drawing.Bitmap openHS => GetBitmap("openHS");
        internal static string OptionsButtonText => ResourceManager.GetString("OptionsButtonText", resourceCulture);
        internal static string OptionsGroupText => ResourceManager.GetString("OptionsGroupText", resourceCulture);
        internal static string OtherListButtonText => ResourceManager.GetString("OtherListButtonText", resourceCulture);
        internal static string OtherTabText => ResourceManager.GetString("OtherTabText", resourceCulture);
        internal static global::System.Drawing.Bitmap Page => GetBitmap("Page");
        internal static string PaidOutListButtonText => ResourceManager.GetString("PaidOutListButtonText", resourceCulture);
        internal static string PaymentButtonText => ResourceManager.GetString("PaymentButtonText", resourceCulture);
        internal static global::System.Drawing.Bitmap pending_request_16x16_72 => GetBitmap("pending_request_16x16_72");
        internal static global::System.Drawing.Bitmap PendingRequest_32x32_72 => GetBitmap("PendingRequest_32x32_72");
        internal static global::System.Drawing.Bitmap PrimaryKeyHS => GetBitmap("PrimaryKeyHS");
        internal static global::System.Drawing.Bitmap Print_32x32 => GetBitmap("Print_32x32");
        internal static string PrintButtonText => ResourceManager.GetString("PrintButtonText", resourceCulture);
        internal static global::System.Drawing.Bitmap PrintEntireDocument => GetBitmap("PrintEntireDocument");
        internal static string PrintGroupText => ResourceManager.GetString("PrintGroupText", resourceCulture);
        internal static global::System.Drawing.Bitmap PrintHS => GetBitmap("PrintHS");
        internal static string PrintPreviewButtonText => ResourceManager.GetString("PrintPreviewButtonText", resourceCulture);
        internal static global::System.Drawing.Bitmap PrintPreviewHS => GetBitmap("PrintPreviewHS");
        internal static string PrivateButtonText => ResourceManager.GetString("PrivateButtonText", resourceCulture);
        internal static global::System.Drawing.Bitmap ProtectFormHS => GetBitmap("ProtectFormHS");
        internal static string RefreshButtonText => ResourceManager.GetString("RefreshButtonText", resourceCulture);
        internal static string ReportsGroupText => ResourceManager.GetString("ReportsGroupText", resourceCulture);
        internal static string RoleListButtonText => ResourceManager.GetString("RoleListButtonText", resourceCulture);
        internal static global::System.Drawing.Bitmap Save_and_Close_32x32 => GetBitmap("Save_and_Close_32x32");
        internal static string SaveAndCloseButtonText => ResourceManager.GetString("SaveAndCloseButtonText", resourceCulture);
        internal static global::System.Drawing.Bitmap saveHS => GetBitmap("saveHS");
        internal static string SelectAllButtonText => ResourceManager.GetString("SelectAllButtonText", resourceCulture);
        internal static string SelectButtonText => ResourceManager.GetString("SelectButtonText", resourceCulture);
        internal static string SelectedCustomersText => ResourceManager.GetString("SelectedCustomersText", resourceCulture);
        internal static string SelectInvertButtonText => ResourceManager.GetString("SelectInvertButtonText", resourceCulture);
        internal static string SelectNoneButtonText => ResourceManager.GetString("SelectNoneButtonText", resourceCulture);
        internal static string ServiceDescriptionsAreBlank => ResourceManager.GetString("ServiceDescriptionsAreBlank", resourceCulture);
        internal static string ServiceHistoryButtonText => ResourceManager.GetString("ServiceHistoryButtonText", resourceCulture);
        internal static string ServiceHistoryReportDescription => ResourceManager.GetString("ServiceHistoryReportDescription", resourceCulture);
        internal static string ServiceLabourCodesAreBlank => ResourceManager.GetString("ServiceLabourCodesAreBlank", resourceCulture);
        internal static string ServiceSalesCategoriesAreBlank => ResourceManager.GetString("ServiceSalesCategoriesAreBlank", resourceCulture);
        internal static global::System.Drawing.Bitmap settings_32 => GetBitmap("settings_32");
        internal static global::System.Drawing.Bitmap ShowAs_16x16 => GetBitmap("ShowAs_16x16");
        internal static string StockCategoriesButtonText => ResourceManager.GetString("StockCategoriesButtonText", resourceCulture);
        internal static string StockGrossMarginButtonText => ResourceManager.GetString("StockGrossMarginButtonText", resourceCulture);
        internal static string StockGrossMarginReportDescription => ResourceManager.GetString("StockGrossMarginReportDescription", resourceCulture);
        internal static string StockItemsPriceChangeButtonText => ResourceManager.GetString("StockItemsPriceChangeButtonText", resourceCulture);
        internal static string StockLocationListButtonText => ResourceManager.GetString("StockLocationListButtonText", resourceCulture);
        internal static string StockLocationListReportDescription => ResourceManager.GetString("StockLocationListReportDescription", resourceCulture);
        internal static string StockPriceBookButtonText => ResourceManager.GetString("StockPriceBookButtonText", resourceCulture);
        internal static string StockPriceBookReportDescription => ResourceManager.GetString("StockPriceBookReportDescription", resourceCulture);
        internal static string StockSalesHistoryCategoryListReportButtonText => ResourceManager.GetString("StockSalesHistoryCategoryListReportButtonText", resourceCulture);
        internal static string StockSalesHistoryCategoryListReportDescription => ResourceManager.GetString("StockSalesHistoryCategoryListReportDescription", resourceCulture);
        internal static string StockSalesHistoryReportButtonText => ResourceManager.GetString("StockSalesHistoryReportButtonText", resourceCulture);
        internal static string StockSalesHistoryReportDescription => ResourceManager.GetString("StockSalesHistoryReportDescription", resourceCulture);
        internal static string StockTabText => ResourceManager.GetString("StockTabText", resourceCulture);
        internal static global::System.Drawing.Bitmap Supplier_16x16 => GetBitmap("Supplier_16x16");
        internal static global::System.Drawing.Bitmap Supplier_32x32 => GetBitmap("Supplier_32x32");
        internal static string SupplierListButtonText => ResourceManager.GetString("SupplierListButtonText", resourceCulture);
        internal static string SupplierListReportDescription => ResourceManager.GetString("SupplierListReportDescription", resourceCulture);
        internal static string SuppliersTabText => ResourceManager.GetString("SuppliersTabText", resourceCulture);
        internal static string SymptomDescriptionsAreBlank => ResourceManager.GetString("SymptomDescriptionsAreBlank", resourceCulture);
        internal static string SystemItemCannotBeDeleted => ResourceManager.GetString("SystemItemCannotBeDeleted", resourceCulture);
        internal static global::System.Drawing.Bitmap Table_32 => GetBitmap("Table_32");
        internal static global::System.Drawing.Bitmap TableHS => GetBitmap("TableHS");
        internal static global::System.Drawing.Bitmap TableProperties_32x32 => GetBitmap("TableProperties_32x32");
        internal static string TagsGroupText => ResourceManager.GetString("TagsGroupText", resourceCulture);
        internal static string TasksGroupText => ResourceManager.GetString("TasksGroupText", resourceCulture);
        internal static string TaxProfileListButtonText => ResourceManager.GetString("TaxProfileListButtonText", resourceCulture);
        internal static global::System.Drawing.Bitmap Technician_16x16 => GetBitmap("Technician_16x16");
        internal static global::System.Drawing.Bitmap Technician_32x32 => GetBitmap("Technician_32x32");
        internal static string TechnicianCopyText => ResourceManager.GetString("TechnicianCopyText", resourceCulture);
        internal static string TechnicianEfficiencyButtonText => ResourceManager.GetString("TechnicianEfficiencyButtonText", resourceCulture);
        internal static string TechnicianEfficiencyReportDescription => ResourceManager.GetString("TechnicianEfficiencyReportDescription", resourceCulture);
        internal static string TechnicianListButtonText => ResourceManager.GetString("TechnicianListButtonText", resourceCulture);
        internal static string TechnicianListReportDescription => ResourceManager.GetString("TechnicianListReportDescription", resourceCulture);
        internal static string TechnicianTabText => ResourceManager.GetString("TechnicianTabText", resourceCulture);
        internal static string ThisCustomerText => ResourceManager.GetString("ThisCustomerText", resourceCulture);
        internal static global::System.Drawing.Bitmap unknown_person_96x96 => GetBitmap("unknown_person_96x96");
        internal static global::System.Drawing.Bitmap up => GetBitmap("up");
        internal static global::System.Drawing.Bitmap up_chevron_16x16 => GetBitmap("up_chevron_16x16");
        internal static global::System.Drawing.Bitmap up_down_question => GetBitmap("up_down_question");
        internal static string UserListButtonText => ResourceManager.GetString("UserListButtonText", resourceCulture);
        internal static string VoidButtonText => ResourceManager.GetString("VoidButtonText", resourceCulture);
        internal static string VoidedOrdersButtonText => ResourceManager.GetString("VoidedOrdersButtonText", resourceCulture);
        internal static string WIPOrdersButtonText => ResourceManager.GetString("WIPOrdersButtonText", resourceCulture);
        internal static global::System.Drawing.Bitmap wrench_16x16 => GetBitmap("wrench_16x16");
        internal static global::System.Drawing.Bitmap wrench_32x32 => GetBitmap("wrench_32x32");
        internal static global::System.Drawing.Bitmap ZoomHS => GetBitmap("ZoomHS");
    }
}
