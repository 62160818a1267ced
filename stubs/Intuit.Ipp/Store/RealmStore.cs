// Stand-in for the online company behind the IPP .NET SDK v3: each realm's entities, kept in one file per realm, with the service's own rules.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Configuration;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Xml.Linq;
using System.Xml.Serialization;
using Intuit.Ipp.Data;
using Intuit.Ipp.Exception;

namespace Intuit.Ipp.Store
{
    internal sealed class RealmStore
    {
        private static readonly Dictionary<string, RealmStore> Realms = new Dictionary<string, RealmStore>();

        // Entity types by name (case-insensitive), as queries and references name them.
        internal static readonly Dictionary<string, Type> EntityTypes = typeof(IntuitEntity).Assembly.GetTypes()
            .Where(t => typeof(IntuitEntity).IsAssignableFrom(t) && !t.IsAbstract)
            .ToDictionary(t => t.Name, StringComparer.OrdinalIgnoreCase);

        // Reference properties and the entity type they point at ("*AccountRef" points at Account).
        private static readonly Dictionary<string, string> RefTargets = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase)
        {
            { "CustomerRef", "Customer" }, { "VendorRef", "Vendor" }, { "PrefVendorRef", "Vendor" }, { "ItemRef", "Item" },
            { "ClassRef", "Class" }, { "DepartmentRef", "Department" }, { "SalesTermRef", "Term" }, { "TermRef", "Term" },
            { "PaymentMethodRef", "PaymentMethod" }, { "TaxRateRef", "TaxRate" }
        };

        private readonly string path;
        private readonly string realmId;
        private Dictionary<Type, List<IntuitEntity>> entities;
        private Dictionary<Type, int> lastIds;
        private DateTime stamp;

        private RealmStore(string realmId, string path)
        {
            this.realmId = realmId;
            this.path = path;
        }

        // The store folder: environment IPP_STANDIN_STORE, else appSettings "IppStandInStore", else the user's application data.
        internal static string Folder
        {
            get
            {
                return Setting("IPP_STANDIN_STORE", "IppStandInStore",
                    Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "IppStandInStore"));
            }
        }

        internal static string Setting(string variable, string key, string fallback)
        {
            string value = Environment.GetEnvironmentVariable(variable);
            if (string.IsNullOrEmpty(value))
            {
                value = ConfigurationManager.AppSettings[key];
            }
            return string.IsNullOrEmpty(value) ? fallback : value;
        }

        // A token that the sign-in stand-in (DevDefined.OAuth) lists as revoked (disconnected or renewed) is refused, as the service does.
        internal static RealmStore Open(Intuit.Ipp.Core.ServiceContext context)
        {
            var validator = context.RequestValidator as Intuit.Ipp.Security.OAuthRequestValidator;
            string tokens = Path.Combine(Folder, "signin-tokens.txt");
            if (validator != null && File.Exists(tokens) && File.ReadLines(tokens).Any(l => l.StartsWith("revoked\t" + validator.AccessToken + "\t")))
            {
                throw new IdsException("Unauthorized-401");
            }
            return Open(context.RealmId);
        }

        internal static RealmStore Open(string realmId)
        {
            if (string.IsNullOrEmpty(realmId))
            {
                throw Error("100", "General Authentication Error", "The request has no realm (company) id.");
            }
            string name = string.Concat(realmId.Select(c => Path.GetInvalidFileNameChars().Contains(c) ? '_' : c));
            string path = Path.GetFullPath(Path.Combine(Folder, "realm-" + name + ".xml"));
            lock (Realms)
            {
                RealmStore store;
                if (!Realms.TryGetValue(path, out store))
                {
                    store = new RealmStore(realmId, path);
                    Realms.Add(path, store);
                }
                return store;
            }
        }

        internal static IdsException Error(string code, string message, string detail)
        {
            var errors = new List<IdsError> { new IdsError(message, code, detail) };
            return new IdsException(message, new IdsException(message, errors));
        }

        internal IntuitEntity Add(IntuitEntity entity, ICollection<string> include)
        {
            lock (this)
            {
                Load();
                IntuitEntity copy = Clone(entity);
                Type type = copy.GetType();
                DateTime now = DateTime.Now;
                int id;
                lastIds.TryGetValue(type, out id);
                copy.Id = (id + 1).ToString(CultureInfo.InvariantCulture);
                copy.SyncToken = "0";
                copy.MetaData = new ModificationMetaData { CreateTime = now, CreateTimeSpecified = true, LastUpdatedTime = now, LastUpdatedTimeSpecified = true };
                if (Get(copy, "ActiveSpecified") is bool && !(bool)Get(copy, "ActiveSpecified"))
                {
                    Set(copy, "Active", true);
                    Set(copy, "ActiveSpecified", true);
                }
                Complete(copy, true, include);
                // Only an add applies a payment: updating or deleting one here leaves the linked
                // balances as they are, where the service restores or reworks them.
                Apply(copy as Transaction);
                lastIds[type] = id + 1;
                List(type).Add(copy);
                Save();
                return Clone(copy);
            }
        }

        internal IntuitEntity Update(IntuitEntity entity, ICollection<string> include)
        {
            lock (this)
            {
                Load();
                IntuitEntity stored = Stored(entity);
                IntuitEntity copy = Clone(entity.sparse ? stored : entity);
                if (entity.sparse)
                {
                    Merge(entity, copy);
                }
                copy.Id = stored.Id;
                copy.MetaData = stored.MetaData;
                copy.sparse = false;
                copy.sparseSpecified = false;
                Complete(copy, false, include);
                copy.SyncToken = (int.Parse(stored.SyncToken, CultureInfo.InvariantCulture) + 1).ToString(CultureInfo.InvariantCulture);
                copy.MetaData.LastUpdatedTime = DateTime.Now;
                copy.MetaData.LastUpdatedTimeSpecified = true;
                List<IntuitEntity> list = List(copy.GetType());
                list[list.IndexOf(stored)] = copy;
                Save();
                return Clone(copy);
            }
        }

        // Transactions are removed; list entities (which the service never removes) are made inactive.
        internal IntuitEntity Delete(IntuitEntity entity)
        {
            lock (this)
            {
                Load();
                IntuitEntity stored = Stored(entity);
                if (Get(stored, "Active") is bool)
                {
                    Set(stored, "Active", false);
                    Set(stored, "ActiveSpecified", true);
                    stored.SyncToken = (int.Parse(stored.SyncToken, CultureInfo.InvariantCulture) + 1).ToString(CultureInfo.InvariantCulture);
                    stored.MetaData.LastUpdatedTime = DateTime.Now;
                }
                else
                {
                    List(stored.GetType()).Remove(stored);
                }
                Save();
                return Clone(stored);
            }
        }

        // Copies of the stored entities of a type, in the order they were added.
        internal List<IntuitEntity> FindAll(Type type)
        {
            lock (this)
            {
                Load();
                return List(type).Select(Clone).ToList();
            }
        }

        internal IntuitEntity FindById(Type type, string id)
        {
            lock (this)
            {
                Load();
                IntuitEntity found = List(type).FirstOrDefault(e => e.Id == id);
                return found == null ? null : Clone(found);
            }
        }

        internal List<IntuitEntity> Query(string queryText)
        {
            QueryText query = QueryText.Parse(queryText);
            lock (this)
            {
                Load();
                return query.Run(List(query.EntityType)).Select(Clone).ToList();
            }
        }

        private IntuitEntity Stored(IntuitEntity entity)
        {
            IntuitEntity stored = string.IsNullOrEmpty(entity.Id) ? null : List(entity.GetType()).FirstOrDefault(e => e.Id == entity.Id);
            if (stored == null)
            {
                throw Error("610", "Object Not Found", "Something you're trying to use has been made inactive or is not there: " + entity.GetType().Name + " Id " + entity.Id);
            }
            if (entity.SyncToken != stored.SyncToken)
            {
                throw Error("5010", "Stale Object Error", "You and someone else were working on this at the same time: " + entity.GetType().Name + " Id " + entity.Id +
                    " is at SyncToken " + stored.SyncToken + ", the request sent " + entity.SyncToken + ".");
            }
            return stored;
        }

        // What the service works out for itself on add and update: names, references, totals, and its checks.
        private void Complete(IntuitEntity entity, bool isNew, ICollection<string> include)
        {
            Type type = entity.GetType();
            var parent = Get(entity, "ParentRef") as ReferenceType;
            if (entity is NameBase)
            {
                var person = (NameBase)entity;
                if (string.IsNullOrWhiteSpace(person.DisplayName))
                {
                    string full = string.Join(" ", new[] { person.Title, person.GivenName, person.MiddleName, person.FamilyName, person.Suffix }.Where(s => !string.IsNullOrWhiteSpace(s)));
                    person.DisplayName = string.IsNullOrWhiteSpace(full) ? person.CompanyName : full;
                }
                Require(type, person.DisplayName, "DisplayName");
                person.FullyQualifiedName = Prefix(type, parent) + person.DisplayName;
                IntuitEntity same = EntityTypes.Values.Where(t => typeof(NameBase).IsAssignableFrom(t)).SelectMany(List)
                    .FirstOrDefault(e => (e.Id != entity.Id || e.GetType() != type) && string.Equals(((NameBase)e).DisplayName, person.DisplayName, StringComparison.OrdinalIgnoreCase));
                Duplicate(same, person.DisplayName);
            }
            else if (type.GetProperty("Name") != null)
            {
                string name = (string)Get(entity, "Name");
                Require(type, name, "Name");
                string full = Prefix(type, parent) + name;
                Set(entity, "FullyQualifiedName", full);
                IntuitEntity same = List(type).FirstOrDefault(e => e.Id != entity.Id &&
                    string.Equals((string)(Get(e, "FullyQualifiedName") ?? Get(e, "Name")), full, StringComparison.OrdinalIgnoreCase));
                Duplicate(same, full);
            }
            var txn = entity as Transaction;
            if (txn != null)
            {
                if (!txn.TxnDateSpecified)
                {
                    txn.TxnDate = DateTime.Today;
                    txn.TxnDateSpecified = true;
                }
                if (!string.IsNullOrEmpty(txn.DocNumber) && (include == null || !include.Contains("allowduplicatedocnum")) &&
                    List(type).Any(e => e.Id != txn.Id && string.Equals(((Transaction)e).DocNumber, txn.DocNumber, StringComparison.OrdinalIgnoreCase)))
                {
                    throw Error("6140", "Duplicate Document Number Error", "Duplicate Document Number Error : You must specify a different number. This number has already been used. DocNumber=" + txn.DocNumber);
                }
                Totals(txn, isNew);
            }
            CheckRefs(entity, type);
        }

        private string Prefix(Type type, ReferenceType parent)
        {
            if (parent == null || string.IsNullOrEmpty(parent.Value))
            {
                return "";
            }
            IntuitEntity found = List(type).FirstOrDefault(e => e.Id == parent.Value);
            if (found == null)
            {
                throw Error("2500", "Invalid Reference Id", "Invalid Reference Id : the parent " + type.Name + " Id " + parent.Value + " is not there.");
            }
            string name = (string)Get(found, "FullyQualifiedName");
            parent.name = name;
            return name + ":";
        }

        private static void Require(Type type, string value, string field)
        {
            if (string.IsNullOrWhiteSpace(value))
            {
                throw Error("2020", "Required param missing, need to supply the required value for the API", "Required parameter " + field + " is missing in the request (" + type.Name + ").");
            }
        }

        private static void Duplicate(IntuitEntity same, string name)
        {
            if (same != null)
            {
                throw Error("6240", "Duplicate Name Exists Error", "The name supplied already exists. : " + name + " is already used by " + same.GetType().Name + " Id " + same.Id + ".");
            }
        }

        // Sales and purchase totals come from the lines (discounts subtract, subtotals don't count) plus the tax; payments keep the total sent.
        private static void Totals(Transaction txn, bool isNew)
        {
            int lineId = 0;
            decimal total = 0;
            foreach (Line line in txn.Line ?? new Line[0])
            {
                // Lines are numbered 1, 2, 3 afresh on every add and update, whatever Id they were
                // sent with; the service keeps an existing line's Id.
                Set(line, "Id", (++lineId).ToString(CultureInfo.InvariantCulture));
                if (line.DetailType == LineDetailTypeEnum.DiscountLineDetail)
                {
                    total -= line.Amount;
                }
                else if (line.DetailType != LineDetailTypeEnum.SubTotalLineDetail)
                {
                    total += line.Amount;
                }
            }
            if (txn is Payment || txn is BillPayment || Get(txn, "TotalAmt") == null || txn.Line == null)
            {
                return;
            }
            total += txn.TxnTaxDetail == null ? 0 : txn.TxnTaxDetail.TotalTax;
            Set(txn, "TotalAmt", total);
            Set(txn, "TotalAmtSpecified", true);
            // Balance follows the total only on add; on update it stays as sent or stored, where
            // the service works it out again from the new total.
            if (isNew && Get(txn, "Balance") is decimal)
            {
                Set(txn, "Balance", total);
                Set(txn, "BalanceSpecified", true);
            }
        }

        // A new payment's lines lower the balance of the transactions they link to (an invoice, a bill), as the service does.
        private void Apply(Transaction txn)
        {
            if (!(txn is Payment || txn is BillPayment))
            {
                return;
            }
            foreach (Line line in txn.Line ?? new Line[0])
            {
                foreach (LinkedTxn link in (line.LinkedTxn ?? new LinkedTxn[0]).Where(l => l != null && EntityTypes.ContainsKey(l.TxnType ?? "")))
                {
                    IntuitEntity linked = List(EntityTypes[link.TxnType]).FirstOrDefault(e => e.Id == link.TxnId);
                    if (linked == null)
                    {
                        throw Error("2500", "Invalid Reference Id", "Invalid Reference Id : " + link.TxnType + " Id " + link.TxnId + " is not there in the company (" + txn.GetType().Name + ").");
                    }
                    if (Get(linked, "Balance") is decimal)
                    {
                        Set(linked, "Balance", (decimal)Get(linked, "Balance") - line.Amount);
                    }
                }
            }
        }

        // Every reference with an Id must name a stored entity; the service fills in the referenced name.
        private void CheckRefs(object value, Type owner)
        {
            foreach (PropertyInfo property in value.GetType().GetProperties().Where(p => p.GetIndexParameters().Length == 0 && p.Name != "MetaData"))
            {
                object item = property.GetValue(value, null);
                var reference = item as ReferenceType;
                if (reference != null && !string.IsNullOrEmpty(reference.Value))
                {
                    string target = RefTarget(property.Name, reference, owner);
                    if (target == null || property.Name == "ParentRef")
                    {
                        continue;
                    }
                    IntuitEntity found = (target == "*" ? EntityTypes.Values.Where(t => typeof(NameBase).IsAssignableFrom(t)) : new[] { EntityTypes[target] })
                        .SelectMany(List).FirstOrDefault(e => e.Id == reference.Value);
                    if (found == null)
                    {
                        throw Error("2500", "Invalid Reference Id", "Invalid Reference Id : " + property.Name + " Id " + reference.Value + " is not there in the company (" + owner.Name + ").");
                    }
                    reference.name = (string)(Get(found, "FullyQualifiedName") ?? Get(found, "Name"));
                }
                else if (item is IEnumerable && !(item is string))
                {
                    foreach (object element in (IEnumerable)item)
                    {
                        if (element != null && element.GetType().Namespace == typeof(Line).Namespace)
                        {
                            CheckRefs(element, owner);
                        }
                    }
                }
                else if (item != null && !(item is ReferenceType) && item.GetType().IsClass && item.GetType().Namespace == typeof(Line).Namespace)
                {
                    CheckRefs(item, owner);
                }
            }
        }

        private static string RefTarget(string property, ReferenceType reference, Type owner)
        {
            string target;
            if (RefTargets.TryGetValue(property, out target))
            {
                return target;
            }
            if (property.EndsWith("AccountRef", StringComparison.OrdinalIgnoreCase))
            {
                return "Account";
            }
            if (property == "EntityRef")
            {
                return reference.type != null && EntityTypes.ContainsKey(reference.type) ? EntityTypes[reference.type].Name : "*";
            }
            // A reference property that is not in the table, doesn't end in AccountRef and isn't
            // EntityRef or ParentRef, such as TaxCodeRef, is neither checked nor named here,
            // though the service rejects an Id it doesn't know.
            return property == "ParentRef" ? owner.Name : null;
        }

        // A sparse update changes only what the request carries: set references, and values sent (their "...Specified" flag, if any, set).
        private static void Merge(IntuitEntity from, IntuitEntity into)
        {
            foreach (PropertyInfo property in from.GetType().GetProperties().Where(p => p.CanWrite && p.GetIndexParameters().Length == 0))
            {
                object value = property.GetValue(from, null);
                PropertyInfo specified = from.GetType().GetProperty(property.Name + "Specified");
                if (property.PropertyType.IsValueType ? (specified == null || (bool)specified.GetValue(from, null)) && !property.Name.EndsWith("Specified") : value != null)
                {
                    property.SetValue(into, value, null);
                    if (specified != null)
                    {
                        specified.SetValue(into, true, null);
                    }
                }
            }
        }

        internal static object Get(object target, string name)
        {
            PropertyInfo property = target.GetType().GetProperty(name);
            return property == null ? null : property.GetValue(target, null);
        }

        private static void Set(object target, string name, object value)
        {
            PropertyInfo property = target.GetType().GetProperty(name);
            if (property != null && property.CanWrite)
            {
                property.SetValue(target, value, null);
            }
        }

        private List<IntuitEntity> List(Type type)
        {
            List<IntuitEntity> list;
            if (!entities.TryGetValue(type, out list))
            {
                list = new List<IntuitEntity>();
                entities.Add(type, list);
            }
            return list;
        }

        private static IntuitEntity Clone(IntuitEntity entity)
        {
            var serializer = new XmlSerializer(entity.GetType());
            var text = new StringWriter(CultureInfo.InvariantCulture);
            serializer.Serialize(text, entity);
            return (IntuitEntity)serializer.Deserialize(new StringReader(text.ToString()));
        }

        // The realm file: <Realm Id=".."><Entities Type="Customer" LastId="n"><ArrayOfCustomer>...</ArrayOfCustomer></Entities>...</Realm>
        private void Load()
        {
            if (entities != null && File.Exists(path) && File.GetLastWriteTimeUtc(path) == stamp)
            {
                return;
            }
            entities = new Dictionary<Type, List<IntuitEntity>>();
            lastIds = new Dictionary<Type, int>();
            if (!File.Exists(path))
            {
                Seed();
                return;
            }
            stamp = File.GetLastWriteTimeUtc(path);
            foreach (XElement section in XDocument.Load(path).Root.Elements("Entities"))
            {
                Type type = EntityTypes[(string)section.Attribute("Type")];
                var serializer = new XmlSerializer(typeof(List<>).MakeGenericType(type));
                entities[type] = ((IEnumerable)serializer.Deserialize(section.Elements().First().CreateReader())).Cast<IntuitEntity>().ToList();
                lastIds[type] = (int)section.Attribute("LastId");
            }
        }

        private void Save()
        {
            var root = new XElement("Realm", new XAttribute("Id", realmId));
            foreach (KeyValuePair<Type, List<IntuitEntity>> pair in entities.Where(p => p.Value.Count > 0 || lastIds.ContainsKey(p.Key)).OrderBy(p => p.Key.Name))
            {
                Type listType = typeof(List<>).MakeGenericType(pair.Key);
                var list = (IList)Activator.CreateInstance(listType);
                pair.Value.ForEach(e => list.Add(e));
                var document = new XDocument();
                using (var writer = document.CreateWriter())
                {
                    new XmlSerializer(listType).Serialize(writer, list);
                }
                int id;
                lastIds.TryGetValue(pair.Key, out id);
                root.Add(new XElement("Entities", new XAttribute("Type", pair.Key.Name), new XAttribute("LastId", id), document.Root));
            }
            Directory.CreateDirectory(Path.GetDirectoryName(path));
            string temporary = path + ".tmp";
            new XDocument(root).Save(temporary);
            if (File.Exists(path))
            {
                File.Delete(path);
            }
            File.Move(temporary, path);
            stamp = File.GetLastWriteTimeUtc(path);
        }

        // A new realm (or one whose file was removed) starts with its company, company info and preferences, named from the settings.
        // With several realms listed for the sign-in (IPP_STANDIN_REALM), the names may be listed in the same order (';').
        private void Seed()
        {
            string[] names = Setting("IPP_STANDIN_COMPANY", "IppStandInCompanyName", "Sample Company").Split(';');
            int index = Array.IndexOf(Setting("IPP_STANDIN_REALM", "IppStandInRealmId", "").Split(';'), realmId);
            string name = names[Math.Min(Math.Max(index, 0), names.Length - 1)];
            string country = Setting("IPP_STANDIN_COUNTRY", "IppStandInCountry", "US");
            var address = new PhysicalAddress { Country = country, CountryCode = country };
            var company = new Company { CompanyName = name, LegalName = name, CompanyAddr = address, LegalAddr = address };
            var info = new CompanyInfo { Country = country };
            Set(info, "CompanyName", name);
            Set(info, "LegalName", name);
            var preferences = new Preferences
            {
                AccountingInfoPrefs = new CompanyAccountingPrefs { CustomerTerminology = "Customers", DepartmentTerminology = "Location" },
                SalesFormsPrefs = new SalesFormsPrefs { AllowDiscount = true, AllowServiceDate = true, AllowShipping = true, AllowDeposit = true, CustomTxnNumbers = true },
                VendorAndPurchasesPrefs = new VendorAndPurchasesPrefs { EnableBills = true },
                TaxPrefs = new TaxPrefs()
            };
            // A US company has the sales tax codes TAX and NON (their Ids are their names).
            var taxCodes = country == "US" ? new[] { "TAX", "NON" }.Select(c => new TaxCode { Id = c, Name = c, Active = true }) : Enumerable.Empty<TaxCode>();
            // A realm seeded here has no accounts, items or other list entries, where a new
            // company at the service starts with a chart of accounts.
            foreach (IntuitEntity entity in new IntuitEntity[] { company, info, preferences }.Concat(taxCodes))
            {
                DateTime now = DateTime.Now;
                entity.Id = entity.Id ?? "1";
                entity.SyncToken = "0";
                entity.MetaData = new ModificationMetaData { CreateTime = now, CreateTimeSpecified = true, LastUpdatedTime = now, LastUpdatedTimeSpecified = true };
                List(entity.GetType()).Add(entity);
                lastIds[entity.GetType()] = 1;
            }
            Save();
        }
    }
}
