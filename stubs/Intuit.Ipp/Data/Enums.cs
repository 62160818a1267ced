// Stand-in for the Intuit IPP .NET SDK v3 (data enumerations): members used by this program only, in the SDK's order.
using System.Xml.Serialization;

namespace Intuit.Ipp.Data
{
    /// <summary>
    /// No member carries an XmlEnum name, so XmlSerializer writes and reads each value by its
    /// member name (AccountsReceivable), unlike the SDK, which maps these to the service's spaced
    /// names such as "Accounts Receivable".
    /// </summary>
    public enum AccountTypeEnum
    {
        Bank, AccountsReceivable, OtherCurrentAsset, FixedAsset, OtherAsset, AccountsPayable, CreditCard, OtherCurrentLiability,
        LongTermLiability, Equity, Income, CostofGoodsSold, Expense, OtherIncome, OtherExpense, NonPosting
    }

    public enum BillableStatusEnum { Billable, NotBillable, HasBeenBilled }

    public enum BillPaymentTypeEnum { Check, CreditCard }

    public enum CustomFieldTypeEnum { StringType, BooleanType, NumberType, DateType }

    public enum EntityTypeEnum { Customer, Employee, Job, Other, Vendor }

    public enum GlobalTaxCalculationEnum { TaxInclusive, TaxExcluded, NotApplicable }

    public enum ItemChoiceType { PriceLevelRef, RatePercent, UnitPrice }

    public enum ItemsChoiceType { DayOfMonthDue, DiscountDayOfMonth, DiscountDays, DueDays, DueNextMonthDays }

    public enum ItemTypeEnum
    {
        Assembly, Category, FixedAsset, Group, Inventory, NonInventory, OtherCharge, Payment, Service, Subtotal, Discount, Tax, TaxGroup,
        // Older names the library's code uses for the same item types.
        [XmlIgnore] InventoryAssembly = Assembly,
        [XmlIgnore] SalesTax = Tax,
        [XmlIgnore] SalesTaxGroup = TaxGroup
    }

    public enum LineDetailTypeEnum
    {
        PaymentLineDetail, DiscountLineDetail, TaxLineDetail, SalesItemLineDetail, ItemBasedExpenseLineDetail, AccountBasedExpenseLineDetail,
        DepositLineDetail, PurchaseOrderItemLineDetail, ItemReceiptLineDetail, JournalEntryLineDetail, GroupLineDetail, DescriptionOnly,
        SubTotalLineDetail, SalesOrderItemLineDetail, TDSLineDetail
    }

    public enum PaySalesTaxEnum { Monthly, Quarterly, Annually }

    public enum PaymentTypeEnum { Cash, Check, CreditCard, Expense, Other }

    public enum PostingTypeEnum { Credit, Debit }

    public enum PrintStatusEnum { NotSet, NeedToPrint, PrintComplete }

    public enum PurchaseOrderStatusEnum { Open, Closed }

    public enum SalesTermTypeEnum { DateDriven, Standard }

    public enum TimeActivityTypeEnum { Employee, Other, Vendor }
}
