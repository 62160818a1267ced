// Stand-in for the Intuit IPP .NET SDK v3 (transaction entities, their lines and line details): members used by this program only.
using System;
using System.Xml.Serialization;

namespace Intuit.Ipp.Data
{
    public abstract class Transaction : IntuitEntity
    {
        public ReferenceType CurrencyRef { get; set; }
        public ReferenceType DepartmentRef { get; set; }
        public string DocNumber { get; set; }
        public Line[] Line { get; set; }
        public LinkedTxn[] LinkedTxn { get; set; }
        public string PrivateNote { get; set; }
        public DateTime TxnDate { get; set; }
        [XmlIgnore]
        public bool TxnDateSpecified { get; set; }
        public string TxnSource { get; set; }
        public TxnTaxDetail TxnTaxDetail { get; set; }
    }

    public abstract class SalesTransaction : Transaction
    {
        public PhysicalAddress BillAddr { get; set; }
        public EmailAddress BillEmail { get; set; }
        public ReferenceType ClassRef { get; set; }
        public MemoRef CustomerMemo { get; set; }
        public ReferenceType CustomerRef { get; set; }
        public DateTime DueDate { get; set; }
        [XmlIgnore]
        public bool DueDateSpecified { get; set; }
        public string FOB { get; set; }
        public GlobalTaxCalculationEnum GlobalTaxCalculation { get; set; }
        [XmlIgnore]
        public bool GlobalTaxCalculationSpecified { get; set; }
        public ReferenceType PaymentMethodRef { get; set; }
        public string PONumber { get; set; }
        public ReferenceType SalesTermRef { get; set; }
        public PhysicalAddress ShipAddr { get; set; }
        public DateTime ShipDate { get; set; }
        [XmlIgnore]
        public bool ShipDateSpecified { get; set; }
        public ReferenceType ShipMethodRef { get; set; }
        public string TrackingNum { get; set; }
        public ReferenceType ARAccountRef { get; set; }
        public ReferenceType DepositToAccountRef { get; set; }
        public ReferenceType SalesRepRef { get; set; }
        public decimal TotalAmt { get; set; }
        /// <summary>
        /// Unlike the SDK, which marks TotalAmtSpecified with XmlIgnore, this stub leaves the
        /// attribute off.
        /// </summary>
        public bool TotalAmtSpecified { get; set; }
        public decimal Balance { get; set; }
        /// <summary>
        /// Unlike the SDK, which marks BalanceSpecified with XmlIgnore, this stub leaves the
        /// attribute off.
        /// </summary>
        public bool BalanceSpecified { get; set; }
    }

    public class Invoice : SalesTransaction
    {
        public bool AllowIPNPayment { get; set; }
        [XmlIgnore]
        public bool AllowIPNPaymentSpecified { get; set; }
        public bool AllowOnlinePayment { get; set; }
        [XmlIgnore]
        public bool AllowOnlinePaymentSpecified { get; set; }
        public bool AllowOnlineCreditCardPayment { get; set; }
        [XmlIgnore]
        public bool AllowOnlineCreditCardPaymentSpecified { get; set; }
        public bool AllowOnlineACHPayment { get; set; }
        [XmlIgnore]
        public bool AllowOnlineACHPaymentSpecified { get; set; }
    }

    public class SalesReceipt : SalesTransaction
    {
    }

    public class CreditMemo : SalesTransaction
    {
    }

    public class RefundReceipt : SalesTransaction
    {
    }

    public class Estimate : SalesTransaction
    {
    }

    public class SalesOrder : SalesTransaction
    {
    }

    public abstract class PurchaseByVendor : Transaction
    {
        public ReferenceType APAccountRef { get; set; }
        public string Memo { get; set; }
        public decimal TotalAmt { get; set; }
        [XmlIgnore]
        public bool TotalAmtSpecified { get; set; }
        public ReferenceType VendorRef { get; set; }
    }

    public class Bill : PurchaseByVendor
    {
        public decimal Balance { get; set; }
        /// <summary>
        /// Unlike the SDK, which marks BalanceSpecified with XmlIgnore, this stub leaves the
        /// attribute off.
        /// </summary>
        public bool BalanceSpecified { get; set; }
        public DateTime DueDate { get; set; }
        [XmlIgnore]
        public bool DueDateSpecified { get; set; }
        public ReferenceType SalesTermRef { get; set; }
        public PhysicalAddress ShipAddr { get; set; }
    }

    public class VendorCredit : PurchaseByVendor
    {
        public decimal Balance { get; set; }
        /// <summary>
        /// Unlike the SDK, which marks BalanceSpecified with XmlIgnore, this stub leaves the
        /// attribute off.
        /// </summary>
        public bool BalanceSpecified { get; set; }
    }

    public class PurchaseOrder : PurchaseByVendor
    {
        public DateTime DueDate { get; set; }
        [XmlIgnore]
        public bool DueDateSpecified { get; set; }
        public PurchaseOrderStatusEnum POStatus { get; set; }
        public ReferenceType SalesTermRef { get; set; }
        public PhysicalAddress ShipAddr { get; set; }
        public ReferenceType ShipMethodRef { get; set; }
    }

    public class Purchase : Transaction
    {
        public ReferenceType AccountRef { get; set; }
        public bool Credit { get; set; }
        [XmlIgnore]
        public bool CreditSpecified { get; set; }
        public ReferenceType EntityRef { get; set; }
        public string Memo { get; set; }
        public PaymentTypeEnum PaymentType { get; set; }
        [XmlIgnore]
        public bool PaymentTypeSpecified { get; set; }
        public PrintStatusEnum PrintStatus { get; set; }
        [XmlIgnore]
        public bool PrintStatusSpecified { get; set; }
        public PhysicalAddress RemitToAddr { get; set; }
        public decimal TotalAmt { get; set; }
        [XmlIgnore]
        public bool TotalAmtSpecified { get; set; }
    }

    public class BillPayment : Transaction
    {
        [XmlElement("CheckPayment", typeof(BillPaymentCheck))]
        [XmlElement("CreditCardPayment", typeof(BillPaymentCreditCard))]
        public object AnyIntuitObject { get; set; }
        public ReferenceType APAccountRef { get; set; }
        public BillPaymentTypeEnum PayType { get; set; }
        [XmlIgnore]
        public bool PayTypeSpecified { get; set; }
        public decimal TotalAmt { get; set; }
        [XmlIgnore]
        public bool TotalAmtSpecified { get; set; }
        public ReferenceType VendorRef { get; set; }
    }

    public class BillPaymentCheck
    {
        public ReferenceType BankAccountRef { get; set; }
        public CheckPayment CheckDetail { get; set; }
        public PhysicalAddress PayeeAddr { get; set; }
        public PrintStatusEnum PrintStatus { get; set; }
        [XmlIgnore]
        public bool PrintStatusSpecified { get; set; }
    }

    public class BillPaymentCreditCard
    {
        public ReferenceType CCAccountRef { get; set; }
    }

    public class CheckPayment
    {
        public string BankName { get; set; }
        public string CheckNum { get; set; }
    }

    public class Payment : Transaction
    {
        public ReferenceType ARAccountRef { get; set; }
        public ReferenceType CustomerRef { get; set; }
        public ReferenceType DepositToAccountRef { get; set; }
        public ReferenceType PaymentMethodRef { get; set; }
        public string PaymentRefNum { get; set; }
        public decimal TotalAmt { get; set; }
        [XmlIgnore]
        public bool TotalAmtSpecified { get; set; }
    }

    public class Deposit : Transaction
    {
        public CashBackInfo CashBack { get; set; }
        public ReferenceType DepositToAccountRef { get; set; }
        public decimal TotalAmt { get; set; }
        [XmlIgnore]
        public bool TotalAmtSpecified { get; set; }
    }

    public class CashBackInfo
    {
        public decimal Amount { get; set; }
        [XmlIgnore]
        public bool AmountSpecified { get; set; }
        public string Memo { get; set; }
    }

    public class JournalEntry : Transaction
    {
    }

    public class Transfer : Transaction
    {
        public decimal Amount { get; set; }
        [XmlIgnore]
        public bool AmountSpecified { get; set; }
        public ReferenceType ClassRef { get; set; }
        public ReferenceType FromAccountRef { get; set; }
        public ReferenceType ToAccountRef { get; set; }
    }

    public class TxnTaxDetail
    {
        public ReferenceType DefaultTaxCodeRef { get; set; }
        public Line[] TaxLine { get; set; }
        public decimal TotalTax { get; set; }
        [XmlIgnore]
        public bool TotalTaxSpecified { get; set; }
        public ReferenceType TxnTaxCodeRef { get; set; }
    }

    public class Line
    {
        public decimal Amount { get; set; }
        [XmlIgnore]
        public bool AmountSpecified { get; set; }
        [XmlElement(typeof(PaymentLineDetail))]
        [XmlElement(typeof(DiscountLineDetail))]
        [XmlElement(typeof(TaxLineDetail))]
        [XmlElement(typeof(SalesItemLineDetail))]
        [XmlElement(typeof(ItemBasedExpenseLineDetail))]
        [XmlElement(typeof(AccountBasedExpenseLineDetail))]
        [XmlElement(typeof(DepositLineDetail))]
        [XmlElement(typeof(PurchaseOrderItemLineDetail))]
        [XmlElement(typeof(JournalEntryLineDetail))]
        [XmlElement(typeof(DescriptionLineDetail))]
        public object AnyIntuitObject { get; set; }
        public string Description { get; set; }
        public LineDetailTypeEnum DetailType { get; set; }
        [XmlIgnore]
        public bool DetailTypeSpecified { get; set; }
        public LinkedTxn[] LinkedTxn { get; set; }
    }

    public abstract class ItemLineDetail
    {
        [XmlElement("PriceLevelRef", typeof(ReferenceType))]
        [XmlElement("RatePercent", typeof(decimal))]
        [XmlElement("UnitPrice", typeof(decimal))]
        [XmlChoiceIdentifier("ItemElementName")]
        public object AnyIntuitObject { get; set; }
        public ReferenceType ClassRef { get; set; }
        [XmlIgnore]
        public ItemChoiceType ItemElementName { get; set; }
        public ReferenceType ItemRef { get; set; }
        public decimal Qty { get; set; }
        [XmlIgnore]
        public bool QtySpecified { get; set; }
        public ReferenceType TaxCodeRef { get; set; }
    }

    public class SalesItemLineDetail : ItemLineDetail
    {
        public DateTime ServiceDate { get; set; }
        [XmlIgnore]
        public bool ServiceDateSpecified { get; set; }
    }

    public class PurchaseOrderItemLineDetail : SalesItemLineDetail
    {
    }

    public class ItemBasedExpenseLineDetail : ItemLineDetail
    {
        public BillableStatusEnum BillableStatus { get; set; }
        [XmlIgnore]
        public bool BillableStatusSpecified { get; set; }
        public ReferenceType CustomerRef { get; set; }
    }

    public class AccountBasedExpenseLineDetail
    {
        public ReferenceType AccountRef { get; set; }
        public BillableStatusEnum BillableStatus { get; set; }
        [XmlIgnore]
        public bool BillableStatusSpecified { get; set; }
        public ReferenceType ClassRef { get; set; }
        public ReferenceType CustomerRef { get; set; }
        public ReferenceType TaxCodeRef { get; set; }
    }

    public class DiscountOverride
    {
        public ReferenceType DiscountAccountRef { get; set; }
        public decimal DiscountPercent { get; set; }
        [XmlIgnore]
        public bool DiscountPercentSpecified { get; set; }
        public ReferenceType DiscountRef { get; set; }
        public bool PercentBased { get; set; }
    }

    public class DiscountLineDetail : DiscountOverride
    {
        public ReferenceType ClassRef { get; set; }
        public ReferenceType TaxCodeRef { get; set; }
    }

    public class TaxLineDetail
    {
        public decimal TaxPercent { get; set; }
        [XmlIgnore]
        public bool TaxPercentSpecified { get; set; }
        public ReferenceType TaxRateRef { get; set; }
    }

    public class PaymentLineDetail
    {
        public ReferenceType ClassRef { get; set; }
        public ReferenceType ItemRef { get; set; }
    }

    public class DepositLineDetail
    {
        public ReferenceType AccountRef { get; set; }
        public string CheckNum { get; set; }
        public ReferenceType ClassRef { get; set; }
        public ReferenceType PaymentMethodRef { get; set; }
    }

    public class JournalEntryLineDetail
    {
        public ReferenceType AccountRef { get; set; }
        public ReferenceType ClassRef { get; set; }
        public ReferenceType DepartmentRef { get; set; }
        public EntityTypeRef Entity { get; set; }
        public PostingTypeEnum PostingType { get; set; }
        [XmlIgnore]
        public bool PostingTypeSpecified { get; set; }
        public ReferenceType TaxCodeRef { get; set; }
    }

    public class DescriptionLineDetail
    {
    }
}
