// Stand-in for the Intuit IPP .NET SDK v3 (list (name) entities): members used by this program only.
using System;
using System.Xml.Serialization;

namespace Intuit.Ipp.Data
{
    public abstract class NameBase : IntuitEntity
    {
        public bool Active { get; set; }
        /// <summary>
        /// Unlike the SDK, which marks ActiveSpecified with XmlIgnore, this stub leaves the
        /// attribute off.
        /// </summary>
        public bool ActiveSpecified { get; set; }
        public TelephoneNumber AlternatePhone { get; set; }
        public string CompanyName { get; set; }
        public ReferenceType DefaultTaxCodeRef { get; set; }
        public string DisplayName { get; set; }
        public string FamilyName { get; set; }
        public TelephoneNumber Fax { get; set; }
        public string FullyQualifiedName { get; set; }
        public string GivenName { get; set; }
        public string MiddleName { get; set; }
        public TelephoneNumber Mobile { get; set; }
        public bool Organization { get; set; }
        [XmlIgnore]
        public bool OrganizationSpecified { get; set; }
        public EmailAddress PrimaryEmailAddr { get; set; }
        public TelephoneNumber PrimaryPhone { get; set; }
        public string PrintOnCheckName { get; set; }
        public string Suffix { get; set; }
        public string Title { get; set; }
        public WebSiteAddress WebAddr { get; set; }
    }

    public class Customer : NameBase
    {
        public string AcctNum { get; set; }
        public string AltContactName { get; set; }
        public decimal Balance { get; set; }
        [XmlIgnore]
        public bool BalanceSpecified { get; set; }
        public PhysicalAddress BillAddr { get; set; }
        public ReferenceType CustomerTypeRef { get; set; }
        public bool Job { get; set; }
        [XmlIgnore]
        public bool JobSpecified { get; set; }
        public string Notes { get; set; }
        public ReferenceType ParentRef { get; set; }
        public ReferenceType PaymentMethodRef { get; set; }
        public string PreferredDeliveryMethod { get; set; }
        public string ResaleNum { get; set; }
        public ReferenceType SalesTermRef { get; set; }
        public PhysicalAddress ShipAddr { get; set; }
        public bool Taxable { get; set; }
        [XmlIgnore]
        public bool TaxableSpecified { get; set; }
    }

    public class Vendor : NameBase
    {
        public string AcctNum { get; set; }
        public string AltContactName { get; set; }
        public decimal Balance { get; set; }
        [XmlIgnore]
        public bool BalanceSpecified { get; set; }
        public PhysicalAddress BillAddr { get; set; }
        public ReferenceType CurrencyRef { get; set; }
        public string Notes { get; set; }
        public string TaxIdentifier { get; set; }
        public ReferenceType TermRef { get; set; }
        public bool Vendor1099 { get; set; }
        [XmlIgnore]
        public bool Vendor1099Specified { get; set; }
    }

    public class Employee : NameBase
    {
        public PhysicalAddress PrimaryAddr { get; set; }
        public string SSN { get; set; }
    }

    public class OtherName : NameBase
    {
    }

    public class Account : IntuitEntity
    {
        public bool Active { get; set; }
        /// <summary>
        /// Unlike the SDK, which marks ActiveSpecified with XmlIgnore, this stub leaves the
        /// attribute off.
        /// </summary>
        public bool ActiveSpecified { get; set; }
        public string AccountSubType { get; set; }
        public AccountTypeEnum AccountType { get; set; }
        [XmlIgnore]
        public bool AccountTypeSpecified { get; set; }
        public string AcctNum { get; set; }
        public string BankNum { get; set; }
        public string Description { get; set; }
        public string FullyQualifiedName { get; set; }
        public string Name { get; set; }
        public decimal OpeningBalance { get; set; }
        public DateTime OpeningBalanceDate { get; set; }
        [XmlIgnore]
        public bool OpeningBalanceDateSpecified { get; set; }
        [XmlIgnore]
        public bool OpeningBalanceSpecified { get; set; }
        public ReferenceType ParentRef { get; set; }
    }

    public class Class : IntuitEntity
    {
        public string FullyQualifiedName { get; set; }
        public string Name { get; set; }
        public ReferenceType ParentRef { get; set; }
    }

    public class Department : IntuitEntity
    {
        public string FullyQualifiedName { get; set; }
        public string Name { get; set; }
        public ReferenceType ParentRef { get; set; }
    }

    public class Item : IntuitEntity
    {
        public bool Active { get; set; }
        [XmlIgnore]
        public bool ActiveSpecified { get; set; }
        public ReferenceType AssetAccountRef { get; set; }
        public string Description { get; set; }
        public ReferenceType ExpenseAccountRef { get; set; }
        public string FullyQualifiedName { get; set; }
        public ReferenceType IncomeAccountRef { get; set; }
        public DateTime InvStartDate { get; set; }
        [XmlIgnore]
        public bool InvStartDateSpecified { get; set; }
        public string ManPartNum { get; set; }
        public string Name { get; set; }
        public ReferenceType ParentRef { get; set; }
        public ReferenceType PrefVendorRef { get; set; }
        public decimal PurchaseCost { get; set; }
        [XmlIgnore]
        public bool PurchaseCostSpecified { get; set; }
        public string PurchaseDesc { get; set; }
        public ReferenceType PurchaseTaxCodeRef { get; set; }
        public decimal QtyOnHand { get; set; }
        [XmlIgnore]
        public bool QtyOnHandSpecified { get; set; }
        public decimal QtyOnPurchaseOrder { get; set; }
        public decimal QtyOnSalesOrder { get; set; }
        public decimal ReorderPoint { get; set; }
        [XmlIgnore]
        public bool ReorderPointSpecified { get; set; }
        public ReferenceType SalesTaxCodeRef { get; set; }
        public bool SalesTaxIncluded { get; set; }
        [XmlIgnore]
        public bool SalesTaxIncludedSpecified { get; set; }
        public string Sku { get; set; }
        public bool Taxable { get; set; }
        [XmlIgnore]
        public bool TaxableSpecified { get; set; }
        public bool TrackQtyOnHand { get; set; }
        [XmlIgnore]
        public bool TrackQtyOnHandSpecified { get; set; }
        public ItemTypeEnum Type { get; set; }
        [XmlIgnore]
        public bool TypeSpecified { get; set; }
        public decimal UnitPrice { get; set; }
        [XmlIgnore]
        public bool UnitPriceSpecified { get; set; }
    }

    public class Term : IntuitEntity
    {
        public bool Active { get; set; }
        [XmlIgnore]
        public bool ActiveSpecified { get; set; }
        [XmlElement("DayOfMonthDue", typeof(int))]
        [XmlElement("DiscountDayOfMonth", typeof(int))]
        [XmlElement("DiscountDays", typeof(int))]
        [XmlElement("DueDays", typeof(int))]
        [XmlElement("DueNextMonthDays", typeof(int))]
        [XmlChoiceIdentifier("ItemsElementName")]
        public object[] AnyIntuitObjects { get; set; }
        public decimal DiscountPercent { get; set; }
        [XmlIgnore]
        public bool DiscountPercentSpecified { get; set; }
        [XmlIgnore]
        public ItemsChoiceType[] ItemsElementName { get; set; }
        public string Name { get; set; }
        public string Type { get; set; }
    }

    public class TaxCode : IntuitEntity
    {
        public bool Active { get; set; }
        public string Name { get; set; }
        public TaxRateList SalesTaxRateList { get; set; }
    }

    public class TaxRateList
    {
        public TaxRateDetail[] TaxRateDetail { get; set; }
    }

    public class TaxRateDetail
    {
        public ReferenceType TaxRateRef { get; set; }
    }

    public class TaxRate : IntuitEntity
    {
        public bool Active { get; set; }
        public string Name { get; set; }
        public decimal RateValue { get; set; }
    }

    public class Currency : IntuitEntity
    {
        public string Name { get; set; }
    }

    public class PaymentMethod : IntuitEntity
    {
        public string Name { get; set; }
    }

    public class CustomerType : IntuitEntity
    {
    }

    public class VendorType : IntuitEntity
    {
    }

    public class SalesRep : IntuitEntity
    {
    }

    public class ShipMethod : IntuitEntity
    {
    }

    public class TimeActivity : IntuitEntity
    {
        public ReferenceType AnyIntuitObject { get; set; }
        public BillableStatusEnum BillableStatus { get; set; }
        [XmlIgnore]
        public bool BillableStatusSpecified { get; set; }
        public int BreakHours { get; set; }
        [XmlIgnore]
        public bool BreakHoursSpecified { get; set; }
        public int BreakMinutes { get; set; }
        [XmlIgnore]
        public bool BreakMinutesSpecified { get; set; }
        public ReferenceType ClassRef { get; set; }
        public ReferenceType CustomerRef { get; set; }
        public ReferenceType DepartmentRef { get; set; }
        public string Description { get; set; }
        public DateTime EndTime { get; set; }
        [XmlIgnore]
        public bool EndTimeSpecified { get; set; }
        public decimal HourlyRate { get; set; }
        [XmlIgnore]
        public bool HourlyRateSpecified { get; set; }
        public int Hours { get; set; }
        [XmlIgnore]
        public bool HoursSpecified { get; set; }
        public ReferenceType ItemRef { get; set; }
        public int Minutes { get; set; }
        [XmlIgnore]
        public bool MinutesSpecified { get; set; }
        public TimeActivityTypeEnum NameOf { get; set; }
        [XmlIgnore]
        public bool NameOfSpecified { get; set; }
        public ReferenceType PayrollItemRef { get; set; }
        public DateTime StartTime { get; set; }
        [XmlIgnore]
        public bool StartTimeSpecified { get; set; }
        public bool Taxable { get; set; }
        public DateTime TxnDate { get; set; }
        [XmlIgnore]
        public bool TxnDateSpecified { get; set; }
    }

    public class Company : IntuitEntity
    {
        public PhysicalAddress CompanyAddr { get; set; }
        public string CompanyName { get; set; }
        public EmailAddress Email { get; set; }
        public string EmployerId { get; set; }
        public TelephoneNumber Fax { get; set; }
        public PhysicalAddress LegalAddr { get; set; }
        public string LegalName { get; set; }
        public TelephoneNumber PrimaryPhone { get; set; }
        public WebSiteAddress WebSite { get; set; }
    }

    public class CompanyInfo : IntuitEntity
    {
        public string Country { get; set; }
    }
}
