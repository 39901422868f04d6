/*
 * Plain data classes describe an employee record for XmlSerializer, which reads and writes their
 * public read/write properties as child elements. Employee is the top-level shape. Its scalar
 * properties become simple elements, each single nested object becomes one named element, and each
 * list becomes a run of repeated elements. Every leaf value is a string, so text passes through
 * as-is, with no parsing of dates, numbers or codes. The classes rely on the implicit
 * parameterless constructor, which XmlSerializer needs to create instances while reading.
 */
using System.Collections.Generic;
using System.Xml.Serialization;

namespace FenbeVex
{
    /// <summary>
    /// One prior position in the employment history. Each instance appears as its own
    /// Employment_History element under Employee.
    /// </summary>
    public class Job
    {
        [XmlElement]
        public string EmploymentType { set; get; }
        [XmlElement]
        public string EmploymentTypeOther { set; get; }
        [XmlElement]
        public string Employer { set; get; }
        [XmlElement]
        public string AddressStreet1 { set; get; }
        [XmlElement]
        public string AddressStreet2 { set; get; }
        /// <summary>
        /// Passing a name to XmlElement replaces the property name in the XML, so AddressCity is
        /// read from and written to an element called City. The same City, State and Zip mapping
        /// recurs in each class that holds an address.
        /// </summary>
        [XmlElement("City")]
        public string AddressCity { set; get; }
        [XmlElement("State")]
        public string AddressState { set; get; }
        [XmlElement("Zip")]
        public string AddressZip { set; get; }
        [XmlElement]
        public string EmployerPhone { set; get; }
        [XmlElement]
        public string ContactEmployer { set; get; }
        [XmlElement]
        public string SupervisorName { set; get; }
        [XmlElement]
        public string SupervisorTitle { set; get; }
        [XmlElement]
        public string SupervisorPhone { set; get; }
        [XmlElement]
        public string SupervisorEmail { set; get; }
        [XmlElement]
        public string DateFrom { set; get; }
        /// <summary>
        /// DateTo is mapped to an element named DateEnd here, while ResidenceAddress keeps DateTo.
        /// A job's end date is therefore only read when the XML names it DateEnd.
        /// </summary>
        [XmlElement("DateEnd")]
        public string DateTo { set; get; }
        [XmlElement]
        public string Position { set; get; }
        [XmlElement]
        public string JobDuties { set; get; }
        [XmlElement]
        public string ReasonForLeaving { set; get; }
    }
    /// <summary>
    /// Each personal reference is one repeated References element under Employee, holding three
    /// text fields.
    /// </summary>
    public class Reference
    {
        [XmlElement]
        public string Name { set; get; }
        [XmlElement]
        public string Relationship { set; get; }
        [XmlElement]
        public string Phone { set; get; }
    }
    /// <summary>
    /// One home address with its date range. Employee keeps these as a list in the order the
    /// elements appear.
    /// </summary>
    public class ResidenceAddress
    {
        [XmlElement]
        public string AddressStreet1 { set; get; }
        [XmlElement]
        public string AddressStreet2 { set; get; }
        [XmlElement("City")]
        public string AddressCity { set; get; }
        [XmlElement("State")]
        public string AddressState { set; get; }
        [XmlElement("Zip")]
        public string AddressZip { set; get; }
        /// <summary>
        /// Dates are plain strings, so any format in the XML is accepted. Callers must parse them
        /// before comparing or ordering them.
        /// </summary>
        [XmlElement]
        public string DateFrom { set; get; }
        [XmlElement]
        public string DateTo { set; get; }
    }
    /// <summary>
    /// Employer details, nested once under Employee as a single Company_Information element.
    /// </summary>
    public class CompanyInformation
    {
        [XmlElement]
        public string PartyID { set; get; }
        [XmlElement]
        public string Name { set; get; }
        [XmlElement]
        public string CompanyNumber { set; get; }
        [XmlElement]
        public string TaxID { set; get; }
        /// <summary>
        /// The head count is text, so a value such as "25" stays a string, and a non-numeric value
        /// still deserializes.
        /// </summary>
        [XmlElement]
        public string NumberOfEmployees { set; get; }
        [XmlElement]
        public string AddressStreet1 { set; get; }
        [XmlElement]
        public string AddressStreet2 { set; get; }
        [XmlElement("City")]
        public string AddressCity { set; get; }
        [XmlElement("State")]
        public string AddressState { set; get; }
        [XmlElement("Zip")]
        public string AddressZip { set; get; }
        [XmlElement]
        public string ContactName { set; get; }
        [XmlElement]
        public string ContactPhone { set; get; }
        [XmlElement]
        public string Email { set; get; }
    }
    public class EmergencyContact
    {
        /// <summary>
        /// The FirstName and LastName element names map onto NameFirst and NameLast, the same
        /// mapping Employee uses.
        /// </summary>
        [XmlElement("FirstName")]
        public string NameFirst { set; get; }
        [XmlElement("LastName")]
        public string NameLast { set; get; }
        [XmlElement]
        public string Relationship { set; get; }
        [XmlElement]
        public string PhonePrimary { set; get; }
        [XmlElement]
        public string PhoneSecondary { set; get; }
        [XmlElement]
        public string AddressStreet1 { set; get; }
        [XmlElement]
        public string AddressStreet2 { set; get; }
        [XmlElement("City")]
        public string AddressCity { set; get; }
        [XmlElement("State")]
        public string AddressState { set; get; }
        [XmlElement("Zip")]
        public string AddressZip { set; get; }
    }
    /// <summary>
    /// Top-level record. When a simple or nested element is missing from the input, the matching
    /// property is left null. Null string and object properties are omitted when writing.
    /// </summary>
    public class Employee
    {
        [XmlElement]
        public string PartyID { set; get; }
        [XmlElement]
        public string NamePrefix { set; get; }
        [XmlElement("FirstName")]
        public string NameFirst { set; get; }
        [XmlElement("MiddleName")]
        public string NameMiddle { set; get; }
        [XmlElement("LastName")]
        public string NameLast { set; get; }
        [XmlElement]
        public string NameSuffix { set; get; }
        [XmlElement("Nickname")]
        public string NameNickname { set; get; }
        [XmlElement("PreferredName")]
        public string NamePreferred { set; get; }
        [XmlElement("DateOfBirth")]
        public string BirthDate { set; get; }
        [XmlElement]
        public string Gender { set; get; }
        [XmlElement]
        public string SSN { set; get; }
        [XmlElement]
        public string MaritalStatus { set; get; }
        [XmlElement]
        public string MaritalDate { set; get; }
        [XmlElement]
        public string PhonePrimary { set; get; }
        [XmlElement]
        public string PhoneSecondary { set; get; }
        [XmlElement]
        public string EmailPrimary { set; get; }
        [XmlElement]
        public string EmailAlternate { set; get; }
        [XmlElement]
        public string FederalFilingStatus { set; get; }
        [XmlElement]
        public string FederalTotalAllowances { set; get; }
        [XmlElement("FederalAdditionalAmount")]
        public string FederalAdditionalAmountWithheld { set; get; }
        [XmlElement]
        public string WithholdingState { set; get; }
        [XmlElement]
        public string StateFilingStatus { set; get; }
        [XmlElement]
        public string StateTotalAllowances { set; get; }
        [XmlElement("StateAdditionalAmount")]
        public string StateAdditionalAmountWithheld { set; get; }
        /// <summary>
        /// A single nested object is written as one element with the given name, and the object's
        /// own properties become its child elements.
        /// </summary>
        [XmlElement("Company_Information")]
        public CompanyInformation CompanyInfo { set; get; }
        [XmlElement("Location_Information")]
        public LocationInformation LocationInfo { set; get; }
        [XmlElement("HR_Profile_Information")]
        public HRProfile HRInformation { set; get; }
        /// <summary>
        /// XmlElement on a List flattens it: each address becomes its own Residence_Information
        /// element directly under Employee, with no wrapping list element. An employee with two
        /// addresses therefore produces two sibling Residence_Information elements.
        /// </summary>
        [XmlElement("Residence_Information")]
        public List<ResidenceAddress> AddressHistory { set; get; }
        [XmlElement("Postal_Address_Information")]
        public PostalAddress PostalAddressInformation { set; get; }
        /// <summary>
        /// Each emergency contact is one sibling Emergency_Contact_Information element, added to
        /// the list in the order the elements appear.
        /// </summary>
        [XmlElement("Emergency_Contact_Information")]
        public List<EmergencyContact> EmergencyContacts { set; get; }
        [XmlElement("Employment_History")]
        public List<Job> EmploymentHistory { set; get; }
        [XmlElement("References")]
        public List<Reference> References { set; get; }
        [XmlElement("Criminal_History")]
        public List<CriminalRecord> CriminalHistory { set; get; }
        [XmlElement("Direct_Deposit")]
        public List<DepositAccount> DirectDepositAccounts { set; get; }
        [XmlElement("EEO_Information")]
        public EEOInformation EEO { set; get; }
        [XmlElement("I9")]
        public I9Information I9 { set; get; }
        /// <summary>
        /// This list follows the same flattened pattern as the others, with one Education_History
        /// element per entry.
        /// </summary>
        [XmlElement("Education_History")]
        public List<School> EducationHistory { set; get; }
    }
}
