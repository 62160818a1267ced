// Stand-in for the Intuit IPP .NET SDK v3 (company preferences): members used by this program only.

namespace Intuit.Ipp.Data
{
    public class Preferences : IntuitEntity
    {
        public CompanyAccountingPrefs AccountingInfoPrefs { get; set; }
        public SalesFormsPrefs SalesFormsPrefs { get; set; }
        public TaxPrefs TaxPrefs { get; set; }
        public VendorAndPurchasesPrefs VendorAndPurchasesPrefs { get; set; }
    }

    public class CompanyAccountingPrefs
    {
        public bool ClassTrackingPerTxn { get; set; }
        public bool ClassTrackingPerTxnLine { get; set; }
        public bool TrackDepartments { get; set; }
        public bool UseAccountNumbers { get; set; }
        public string CustomerTerminology { get; set; }
        public string DepartmentTerminology { get; set; }
    }

    public class SalesFormsPrefs
    {
        public bool AllowDeposit { get; set; }
        public bool AllowDiscount { get; set; }
        public bool AllowEstimates { get; set; }
        public bool AllowServiceDate { get; set; }
        public bool AllowShipping { get; set; }
        public CustomFieldDefinition[] CustomField { get; set; }
        public bool CustomTxnNumbers { get; set; }
        public ReferenceType DefaultItem { get; set; }
    }

    public class TaxPrefs
    {
        public ReferenceType NonTaxableSalesTaxCodeRef { get; set; }
        public PaySalesTaxEnum PaySalesTax { get; set; }
        public ReferenceType TaxableSalesTaxCodeRef { get; set; }
    }

    public class VendorAndPurchasesPrefs
    {
        public bool EnableBills { get; set; }
        public CustomFieldDefinition[] POCustomField { get; set; }
        public bool UsingInventory { get; set; }
        public bool UsingMultiLocationInventory { get; set; }
    }
}
