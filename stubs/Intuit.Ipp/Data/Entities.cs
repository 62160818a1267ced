// Stand-in for the Intuit IPP .NET SDK v3 (entity base types and the small value types they share): members used by this program only.
using System;
using System.Xml.Serialization;

namespace Intuit.Ipp.Data
{
    /// <summary>
    /// None of these types carries an XmlType namespace, so XmlSerializer writes and reads their
    /// elements with no namespace; the SDK's data types are declared in its finance schema
    /// namespace, so their elements carry it.
    /// </summary>
    public interface IEntity
    {
    }

    public abstract class IntuitEntity : IEntity
    {
        public CustomField[] CustomField { get; set; }
        public string Id { get; set; }
        public ModificationMetaData MetaData { get; set; }
        [XmlAttribute]
        public bool sparse { get; set; }
        [XmlIgnore]
        public bool sparseSpecified { get; set; }
        public string SyncToken { get; set; }
    }

    public class ReferenceType
    {
        [XmlAttribute]
        public string name { get; set; }
        [XmlAttribute]
        public string type { get; set; }
        [XmlText]
        public string Value { get; set; }
    }

    public class ModificationMetaData
    {
        public DateTime CreateTime { get; set; }
        [XmlIgnore]
        public bool CreateTimeSpecified { get; set; }
        public DateTime LastUpdatedTime { get; set; }
        [XmlIgnore]
        public bool LastUpdatedTimeSpecified { get; set; }
    }

    public class CustomField
    {
        [XmlElement("StringValue", typeof(string))]
        [XmlElement("BooleanValue", typeof(bool))]
        [XmlElement("NumberValue", typeof(decimal))]
        [XmlElement("DateValue", typeof(DateTime))]
        public object AnyIntuitObject { get; set; }
        public string DefinitionId { get; set; }
        public string Name { get; set; }
        public CustomFieldTypeEnum Type { get; set; }
    }

    public abstract class CustomFieldDefinition : IntuitEntity
    {
    }

    public class PhysicalAddress
    {
        public string City { get; set; }
        public string Country { get; set; }
        public string CountryCode { get; set; }
        public string CountrySubDivisionCode { get; set; }
        public string Line1 { get; set; }
        public string Line2 { get; set; }
        public string Line3 { get; set; }
        public string Line4 { get; set; }
        public string Line5 { get; set; }
        public string Note { get; set; }
        public string PostalCode { get; set; }
    }

    public class EmailAddress
    {
        public string Address { get; set; }
    }

    public class TelephoneNumber
    {
        public string FreeFormNumber { get; set; }
    }

    public class WebSiteAddress
    {
        public string URI { get; set; }
    }

    public class MemoRef
    {
        public string Value { get; set; }
    }

    public class LinkedTxn
    {
        public string TxnId { get; set; }
        public string TxnLineId { get; set; }
        public string TxnType { get; set; }
    }

    public class EntityTypeRef
    {
        public ReferenceType EntityRef { get; set; }
        public EntityTypeEnum Type { get; set; }
    }
}
