/*
 * Four independent record types whose public string properties are written to and read from XML
 * elements by XmlSerializer: a criminal charge with its location, a bank deposit account with the
 * bank's address, a set of EEO self-identification answers, and I9 document details. Each public
 * property reads and writes a private auto-property of the same name in camel case. XmlSerializer
 * only handles public read/write members, so the private ones serve purely as storage and never
 * appear in the XML. No member parses, trims or validates, so dates, amounts, numbers and yes/no
 * answers all travel as the exact text they were given.
 */
using System.Xml.Serialization;

namespace FenbeVex
{
    /// <summary>
    /// One charge entry together with the address and county it is tied to. XmlSerializer builds it
    /// through the implicit parameterless constructor, so adding a constructor that takes
    /// parameters would also require keeping a parameterless one.
    /// </summary>
    public class CriminalRecord
    {
        /// <summary>
        /// The private auto-properties act as backing fields for the public XML-mapped properties
        /// below. A value set through the private name and one set through the public name reach
        /// the same storage.
        /// </summary>
        private string charge { get; set; }
        private string chargeType { get; set; }
        private string date { get; set; }
        private string details { get; set; }
        private string addressStreet1 { get; set; }
        private string addressStreet2 { get; set; }
        private string addressCity { get; set; }
        private string addressState { get; set; }
        private string addressZip { get; set; }
        private string county { get; set; }

        /// <summary>
        /// An XmlElement with no name makes the element take the property name, so this one is
        /// written as &lt;Charge&gt;. A null value is left out of the output, and a missing element
        /// leaves the property null after reading, so null and absent mean the same thing.
        /// </summary>
        [XmlElement()]
        public string Charge
        {
          get { return charge; }
          set { charge = value; }
        }
        [XmlElement()]
        public string ChargeType
        {
          get { return chargeType; }
          set { chargeType = value; }
        }
        [XmlElement()]
        public string Date
        {
          // Kept as a string, so the serializer neither checks nor reformats the date.
          // "2020-01-31" and "01/31/2020" both round-trip unchanged, and any comparison or parsing
          // is left to the caller.
          get { return date; }
          set { date = value; }
        }
        [XmlElement()]
        public string Details
        {
          get { return details; }
          set { details = value; }
        }
        [XmlElement()]
        public string AddressStreet1
        {
          get { return addressStreet1; }
          set { addressStreet1 = value; }
        }
        [XmlElement()]
        public string AddressStreet2
        {
          get { return addressStreet2; }
          set { addressStreet2 = value; }
        }
        /// <summary>
        /// The explicit name shortens the element to &lt;City&gt;, so incoming XML must use
        /// &lt;City&gt;. An &lt;AddressCity&gt; element would not bind to this property and would
        /// leave it null.
        /// </summary>
        [XmlElement("City")]
        public string AddressCity
        {
          get { return addressCity; }
          set { addressCity = value; }
        }
        /// <summary>
        /// Written as &lt;State&gt;, not &lt;AddressState&gt;. This follows the same override
        /// pattern as City and Zip.
        /// </summary>
        [XmlElement("State")]
        public string AddressState
        {
          get { return addressState; }
          set { addressState = value; }
        }
        /// <summary>
        /// Written as &lt;Zip&gt;. Because the value is a string, leading zeros such as "02134"
        /// survive a round trip, which a numeric type would not guarantee.
        /// </summary>
        [XmlElement("Zip")]
        public string AddressZip
        {
          get { return addressZip; }
          set { addressZip = value; }
        }
        /// <summary>
        /// County has no name override, so it keeps the element name &lt;County&gt;.
        /// </summary>
        [XmlElement()]
        public string County
        {
          get { return county; }
          set { county = value; }
        }
   }

    /// <summary>
    /// Deposit details for one account: type, numbers, amount and the bank's contact and address
    /// data. Like the other types it only stores text and has no behaviour.
    /// </summary>
    public class DepositAccount
    {

    /// <summary>
    /// The private backing members mirror the public properties one for one. Renaming a public
    /// property changes its XML element name unless an explicit name is given in its XmlElement
    /// attribute.
    /// </summary>
    private string accountType { get; set; }
    private string accountNumber { get; set; }
    private string routingNumber { get; set; }
    private string depositType { get; set; }
    private string depositAmount { get; set; }
    private string bankName { get; set; }
    private string bankBranch { get; set; }
    private string bankPhone { get; set; }
    private string addressStreet1 { get; set; }
    private string addressStreet2 { get; set; }
    private string addressCity { get; set; }
    private string addressState { get; set; }
    private string addressZip { get; set; }

    /// <summary>
    /// Written as &lt;AccountType&gt;, since the attribute gives no name. The same holds for every
    /// unnamed XmlElement in this class.
    /// </summary>
    [XmlElement()]
    public string AccountType
    {
      get { return accountType; }
      set { accountType = value; }
    }
    [XmlElement()]
    public string AccountNumber
    {
      // The account number is held as text, so leading zeros and any separators are kept exactly
      // as received.
      get { return accountNumber; }
      set { accountNumber = value; }
    }
    [XmlElement()]
    public string RoutingNumber
    {
      // The routing number is also text, so its length and digits are not checked here.
      get { return routingNumber; }
      set { routingNumber = value; }
    }
    [XmlElement()]
    public string DepositType
    {
      get { return depositType; }
      set { depositType = value; }
    }
    /// <summary>
    /// The amount is a string, so "100", "100.00" and "$100" are all accepted as they stand.
    /// Turning it into a number, and choosing a culture for its decimal separator, is up to whoever
    /// reads it.
    /// </summary>
    [XmlElement()]
    public string DepositAmount
    {
      get { return depositAmount; }
      set { depositAmount = value; }    
    }
    [XmlElement()]
    public string BankName
    {
      get { return bankName; }
      set { bankName = value; }
    }
    [XmlElement()]
    public string BankBranch
    {
      get { return bankBranch; }
      set { bankBranch = value; }
    }
    [XmlElement()]
    public string BankPhone
    {
      get { return bankPhone; }
      set { bankPhone = value; }
    }
    /// <summary>
    /// The address properties keep the same names used in CriminalRecord, but their elements are
    /// renamed with a Bank prefix, giving &lt;BankStreet1&gt;. The XML therefore differs from the
    /// CriminalRecord address even though the C# members match.
    /// </summary>
    [XmlElement("BankStreet1")]
    public string AddressStreet1
    {
      get { return addressStreet1; }
      set { addressStreet1 = value; }
    }
    /// <summary>
    /// Written as &lt;BankStreet2&gt;. An element named &lt;AddressStreet2&gt; would not bind to
    /// this property.
    /// </summary>
    [XmlElement("BankStreet2")]
    public string AddressStreet2
    {
      get { return addressStreet2; }
      set { addressStreet2 = value; }
    }
    /// <summary>
    /// Written as &lt;BankCity&gt;, whereas CriminalRecord uses &lt;City&gt; for a property with
    /// the same C# name.
    /// </summary>
    [XmlElement("BankCity")]
    public string AddressCity
    {
      get { return addressCity; }
      set { addressCity = value; }
    }
    [XmlElement("BankState")]
    public string AddressState
    {
      get { return addressState; }
      set { addressState = value; }
    }
    /// <summary>
    /// Written as &lt;BankZip&gt;. It is text, so leading zeros are preserved.
    /// </summary>
    [XmlElement("BankZip")]
    public string AddressZip
    {
      get { return addressZip; }
      set { addressZip = value; }
    }
    }


    /// <summary>
    /// EEO answers with one string per question or category. Every element name equals its property
    /// name, since none of the attributes give a name.
    /// </summary>
    public class EEOInformation
    {
        /// <summary>
        /// All answers are strings, not bools, so any text such as "Y", "Yes" or "true" is stored
        /// as given. Code reading these values has to agree on the encoding, because nothing here
        /// normalises it.
        /// </summary>
        private string eligibleToWorkInUS { get; set; }
        private string disabled { get; set; }
        private string veteran { get; set; }
        private string veteranDisabled { get; set; }
        private string veteranSpecialDisabled { get; set; }
        private string veteranRecentlySeparated { get; set; }
        private string veteranRecentlySeparated3Years { get; set; }
        private string veteranVietnam { get; set; }
        private string veteranArmedServicesMedal { get; set; }
        private string veteranProtected { get; set; }
        private string africanAmerican { get; set; }
        private string alaskanNative { get; set; }
        private string americanIndian { get; set; }
        private string asian { get; set; }
        private string white { get; set; }
        private string hispanicOrLatino { get; set; }
        private string nativeHawaiian { get; set; }
        private string pacificIslander { get; set; }
        private string other { get; set; }
        private string otherDescription { get; set; }
        private string declineToDisclose { get; set; }

        [XmlElement()]
        public string EligibleToWorkInUS
        {
          get { return eligibleToWorkInUS; }
          set { eligibleToWorkInUS = value; }
        }
        [XmlElement()]
        public string Disabled
        {
          get { return disabled; }
          set { disabled = value; }
        }
        /// <summary>
        /// Veteran and the Veteran* sub-answers that follow are independent. A sub-answer can hold
        /// a value while Veteran is empty or negative, because no rule links them.
        /// </summary>
        [XmlElement()]
        public string Veteran
        {
          get { return veteran; }
          set { veteran = value; }
        }
        [XmlElement()]
        public string VeteranDisabled
        {
          get { return veteranDisabled; }
          set { veteranDisabled = value; }
        }
        [XmlElement()]
        public string VeteranSpecialDisabled
        {
          get { return veteranSpecialDisabled; }
          set { veteranSpecialDisabled = value; }
        }
        [XmlElement()]
        public string VeteranRecentlySeparated
        {
          get { return veteranRecentlySeparated; }
          set { veteranRecentlySeparated = value; }
        }
        [XmlElement()]
        public string VeteranRecentlySeparated3Years
        {
          get { return veteranRecentlySeparated3Years; }
          set { veteranRecentlySeparated3Years = value; }
        }
        [XmlElement()]
        public string VeteranVietnam
        {
          get { return veteranVietnam; }
          set { veteranVietnam = value; }
        }
        [XmlElement()]
        public string VeteranArmedServicesMedal
        {
          get { return veteranArmedServicesMedal; }
          set { veteranArmedServicesMedal = value; }
        }
        [XmlElement()]
        public string VeteranProtected
        {
          get { return veteranProtected; }
          set { veteranProtected = value; }
        }
        /// <summary>
        /// Each race or ethnicity entry is a separate element, so more than one can be set at the
        /// same time.
        /// </summary>
        [XmlElement()]
        public string AfricanAmerican
        {
          get { return africanAmerican; }
          set { africanAmerican = value; }
        }
        [XmlElement()]
        public string AlaskanNative
        {
          get { return alaskanNative; }
          set { alaskanNative = value; }
        }
        [XmlElement()]
        public string AmericanIndian
        {
          get { return americanIndian; }
          set { americanIndian = value; }
        }
        [XmlElement()]
        public string Asian
        {
          get { return asian; }
          set { asian = value; }
        }
        [XmlElement()]
        public string White
        {
          get { return white; }
          set { white = value; }
        }
        [XmlElement()]
        public string HispanicOrLatino
        {
          get { return hispanicOrLatino; }
          set { hispanicOrLatino = value; }
        }
        [XmlElement()]
        public string NativeHawaiian
        {
          get { return nativeHawaiian; }
          set { nativeHawaiian = value; }
        }
        [XmlElement()]
        public string PacificIslander
        {
          get { return pacificIslander; }
          set { pacificIslander = value; }
        }
        [XmlElement()]
        public string Other
        {
          get { return other; }
          set { other = value; }
        }
        /// <summary>
        /// OtherDescription is stored whether or not Other is set. The two are not checked against
        /// each other.
        /// </summary>
        [XmlElement()]
        public string OtherDescription
        {
          get { return otherDescription; }
          set { otherDescription = value; }
        }
        /// <summary>
        /// DeclineToDisclose is not enforced against the other answers, so it can be set alongside
        /// filled-in categories.
        /// </summary>
        [XmlElement()]
        public string DeclineToDisclose {
          get { return declineToDisclose; }
          set { declineToDisclose = value; }
        }

      }

    /// <summary>
    /// I9 data: citizenship status, alien-authorisation document fields, and the document list
    /// entries. Like the other types it only holds strings and has no behaviour.
    /// </summary>
    public class I9Information
    {

        /// <summary>
        /// Every element name equals its property name. For example, USEntryWithoutForeignPassport
        /// is written as &lt;USEntryWithoutForeignPassport&gt;, with the capital letters kept.
        /// </summary>
        private string everifyCaseNumber { get; set; }
        private string citizenshipStatus { get; set; }
        private string otherLegalName { get; set; }
        private string authorizedAlienDocType { get; set; }
        private string authorizedAlienDocNumber { get; set; }
        /// <summary>
        /// The expiry date is free text, so an empty string and null are separate states. An empty
        /// string is written as an empty element, while null is omitted.
        /// </summary>
        private string authorizedAlienDocExpDate { get; set; }
        private string permanentResNumber { get; set; }
        private string i94AdmissionNumber { get; set; }
        private string foreignPassportNumber { get; set; }
        private string usEntryWithoutForeignPassport { get; set; }
        private string exchangeVisitorType { get; set; }
        /// <summary>
        /// ListADoc, ListBDoc and ListCDoc are independent of the detailed List A/B/C fields below.
        /// Nothing here requires them to match or to be filled together.
        /// </summary>
        private string listADoc { get; set; }
        private string listBDoc { get; set; }
        private string listCDoc { get; set; }
        /// <summary>
        /// List A has three numbered slots, each with a title, authority, number and expiry date,
        /// while List B and List C have one slot each. A fourth List A document has no field, and
        /// an unused slot simply stays null.
        /// </summary>
        private string listADocTitle1 { get; set; }
        private string listAIssuingAuthority1 { get; set; }
        private string listADocNumber1 { get; set; }
        private string listADocExpDate1 { get; set; }
        private string listADocTitle2 { get; set; }
        private string listAIssuingAuthority2 { get; set; }
        private string listADocNumber2 { get; set; }
        private string listADocExpDate2 { get; set; }
        private string listADocTitle3 { get; set; }
        private string listAIssuingAuthority3 { get; set; }
        private string listADocNumber3 { get; set; }
        private string listADocExpDate3 { get; set; }
        private string listBDocTitle { get; set; }
        private string listBIssuingAuthority { get; set; }
        private string listBDocNumber { get; set; }
        private string listBDocExpDate { get; set; }
        private string listCDocTitle { get; set; }
        private string listCIssuingAuthority { get; set; }
        private string listCDocNumber { get; set; }
        private string listCDocExpDate { get; set; }

        /// <summary>
        /// Written as &lt;EverifyCaseNumber&gt;, matching the property name. The case number is
        /// kept as text, with no format check.
        /// </summary>
        [XmlElement()]
        public string EverifyCaseNumber
        {
          get { return everifyCaseNumber; }
          set { everifyCaseNumber = value; }
        }
        [XmlElement()]
        public string CitizenshipStatus
        {
          get { return citizenshipStatus; }
          set { citizenshipStatus = value; }
        }
        [XmlElement()]
        public string OtherLegalName
        {
          get { return otherLegalName; }
          set { otherLegalName = value; }
        }
        [XmlElement()]
        public string AuthorizedAlienDocType
        {
          get { return authorizedAlienDocType; }
          set { authorizedAlienDocType = value; }
        }
        [XmlElement()]
        public string AuthorizedAlienDocNumber
        {
          get { return authorizedAlienDocNumber; }
          set { authorizedAlienDocNumber = value; }
        }   
        [XmlElement()]
        public string AuthorizedAlienDocExpDate
        {
          get { return authorizedAlienDocExpDate; }
          set { authorizedAlienDocExpDate = value; }
        }
        [XmlElement()]
        public string PermanentResNumber
        {
          get { return permanentResNumber; }
          set { permanentResNumber = value; }
        }
        /// <summary>
        /// The property name starts with a digit after the first letter, and the element is written
        /// as &lt;I94AdmissionNumber&gt; exactly as named.
        /// </summary>
        [XmlElement()]
        public string I94AdmissionNumber
        {
          get { return i94AdmissionNumber; }
          set { i94AdmissionNumber = value; }
        }
        [XmlElement()]
        public string ForeignPassportNumber
        {
          get { return foreignPassportNumber; }
          set { foreignPassportNumber = value; }
        }
        [XmlElement()]
        public string USEntryWithoutForeignPassport
        {
          get { return usEntryWithoutForeignPassport; }
          set { usEntryWithoutForeignPassport = value; }
        }
        [XmlElement()]
        public string ExchangeVisitorType
        {
          get { return exchangeVisitorType; }
          set { exchangeVisitorType = value; }
        }
        [XmlElement()]
        public string ListADoc
        {
          get { return listADoc; }
          set { listADoc = value; }
        }
        [XmlElement()]
        public string ListBDoc
        {
          get { return listBDoc; }
          set { listBDoc = value; }
        }
        [XmlElement()]
        public string ListCDoc
        {
          get { return listCDoc; }
          set { listCDoc = value; }
        }
        [XmlElement()]
        public string ListADocTitle1
        {
          get { return listADocTitle1; }
          set { listADocTitle1 = value; }
        }
        [XmlElement()]
        public string ListAIssuingAuthority1
        {
          get { return listAIssuingAuthority1; }
          set { listAIssuingAuthority1 = value; }
        }
        [XmlElement()]
        public string ListADocNumber1
        {
          get { return listADocNumber1; }
          set { listADocNumber1 = value; }
        }
        [XmlElement()]
        public string ListADocExpDate1
        {
          get { return listADocExpDate1; }
          set { listADocExpDate1 = value; }
        }
        [XmlElement()]
        public string ListADocTitle2
        {
          get { return listADocTitle2; }
          set { listADocTitle2 = value; }
        }
        [XmlElement()]
        public string ListAIssuingAuthority2
        {
          get { return listAIssuingAuthority2; }
          set { listAIssuingAuthority2 = value; }
        }
        [XmlElement()]
        public string ListADocNumber2
        {
          get { return listADocNumber2; }
          set { listADocNumber2 = value; }
        }
        [XmlElement()]
        public string ListADocExpDate2
        {
          get { return listADocExpDate2; }
          set { listADocExpDate2 = value; }
        }
        /// <summary>
        /// The third List A slot follows the same four-field pattern as slots 1 and 2, and its
        /// elements carry the numeric suffix 3.
        /// </summary>
        [XmlElement()]
        public string ListADocTitle3
        {
          get { return listADocTitle3; }
          set { listADocTitle3 = value; }
        }
        [XmlElement()]
        public string ListAIssuingAuthority3
        {
          get { return listAIssuingAuthority3; }
          set { listAIssuingAuthority3 = value; }
        }
        [XmlElement()]
        public string ListADocNumber3
        {
          get { return listADocNumber3; }
          set { listADocNumber3 = value; }    
        }
        [XmlElement()]
        public string ListADocExpDate3
        {
          get { return listADocExpDate3; }
          set { listADocExpDate3 = value; }
        }
        /// <summary>
        /// The single List B slot has no numeric suffix, so its elements are named
        /// &lt;ListBDocTitle&gt; and so on.
        /// </summary>
        [XmlElement()]
        public string ListBDocTitle
        {
          get { return listBDocTitle; }
          set { listBDocTitle = value; }
        }
        [XmlElement()]
        public string ListBIssuingAuthority
        {
          get { return listBIssuingAuthority; }
          set { listBIssuingAuthority = value; }
        }
        [XmlElement()]
        public string ListBDocNumber
        {
          get { return listBDocNumber; }
          set { listBDocNumber = value; }
        }
        [XmlElement()]
        public string ListBDocExpDate
        {
          get { return listBDocExpDate; }
          set { listBDocExpDate = value; }
        }
        /// <summary>
        /// The single List C slot mirrors List B: title, issuing authority, number and expiry date,
        /// all stored as plain text.
        /// </summary>
        [XmlElement()]
        public string ListCDocTitle
        {
          get { return listCDocTitle; }
          set { listCDocTitle = value; }
        }
        [XmlElement()]
        public string ListCIssuingAuthority
        {
          get { return listCIssuingAuthority; }
          set { listCIssuingAuthority = value; }
        }
        [XmlElement()]
        public string ListCDocNumber
        {
          get { return listCDocNumber; }
          set { listCDocNumber = value; }
        }
        /// <summary>
        /// This is the last mapped element of the class. Any property added after it takes part in
        /// serialization as long as it is public and has both a getter and a setter.
        /// </summary>
        [XmlElement()]
        public string ListCDocExpDate
        {
          get { return listCDocExpDate; }
          set { listCDocExpDate = value; }
        }

    }

}
