/*
 * Defines plain classes whose public string properties XmlSerializer maps to and from child
 * elements of the same name, or of the name given in an XmlElementAttribute. HRProfile,
 * LocationInformation and PostalAddress only hold values and have no behavior. ExportedEmployees
 * is the document root and collects repeated Employee entries. Its static DeserializeXML turns an
 * already loaded XmlDocument back into text and lets XmlSerializer build the object graph from
 * that text. Every value in these classes is a string, so nothing here parses or checks dates,
 * rates, hours or codes.
 */
using System;
using System.Xml;
using System.Xml.Serialization;
using System.Collections.Generic;
using System.IO;

namespace FenbeVex
{
    /// <summary>
    /// Employment and pay values, with each field behind a property that only gets and sets it. A
    /// null property is left out of serialized output. An element missing from the input leaves the
    /// field null, while an empty element such as &lt;HireDate/&gt; reads back as "".
    /// </summary>
    public class HRProfile
    {

        #region Private fields

        /// <summary>
        /// Kept apart from employeeStatus: EmpStatus and EmployeeStatus are two separate elements,
        /// and setting one does not change the other.
        /// </summary>
        private string empStatus;

        private string employeeID;

        private string hireDate;

        private string startDate;

        private string clientHireDate;

        private string effectiveDate;

        private string rehire;

        private string lastHireDate;

        private string payRateType;

        private string employeeStatus;

        private string hoursPerWeek;

        private string payFrequency;

        private string classification;

        private string workState;

        private string workEmail;

        private string workPhone;

        private string departmentOneCode;

        private string departmentOne;

        private string departmentTwoCode;

        private string departmentTwo;

        private string departmentThreeCode;

        private string departmentThree;

        private string positionOneCode;

        private string positionOne;

        private string positionTwoCode;

        private string positionTwo;

        private string positionThreeCode;

        private string positionThree;

        private string payRateOne;

        private string payRateOneOvertime;

        private string payRateTwo;

        private string payRateTwoOvertime;

        private string payRateThree;

        private string payRateThreeOvertime;

        private string perDiem;

        private string weeklyPerDiem;

        private string billingRate;

        private string annualSalary;

        #endregion

        /// <summary>
        /// With no name given, the element takes the property name, here EmpStatus.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute()]
        public string EmpStatus
        {
            get
            {
                return this.empStatus;
            }
            set
            {
                this.empStatus = value;
            }
        }

        /// <summary>
        /// The XML name is EmployeeNum, not EmployeeID. Renaming the property leaves the XML
        /// unchanged, but editing this string breaks the reading of documents that use EmployeeNum.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("EmployeeNum")]
        public string EmployeeID
        {
            get
            {
                return this.employeeID;
            }
            set
            {
                this.employeeID = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute()]
        public string HireDate
        {
            get
            {
                return this.hireDate;
            }
            set
            {
                this.hireDate = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute()]
        public string StartDate
        {
            get
            {
                return this.startDate;
            }
            set
            {
                this.startDate = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute()]
        public string ClientHireDate
        {
            get
            {
                return this.clientHireDate;
            }
            set
            {
                this.clientHireDate = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute()]
        public string EffectiveDate
        {
            get
            {
                return this.effectiveDate;
            }
            set
            {
                this.effectiveDate = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute()]
        public string Rehire
        {
            get
            {
                return this.rehire;
            }
            set
            {
                this.rehire = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute()]
        public string LastHireDate
        {
            get
            {
                return this.lastHireDate;
            }
            set
            {
                this.lastHireDate = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute()]
        public string PayRateType
        {
            get
            {
                return this.payRateType;
            }
            set
            {
                this.payRateType = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute()]
        public string EmployeeStatus
        {
            get
            {
                return this.employeeStatus;
            }
            set
            {
                this.employeeStatus = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute()]
        public string HoursPerWeek
        {
            get
            {
                return this.hoursPerWeek;
            }
            set
            {
                this.hoursPerWeek = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute()]
        public string PayFrequency
        {
            get
            {
                return this.payFrequency;
            }
            set
            {
                this.payFrequency = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute()]
        public string Classification
        {
            get
            {
                return this.classification;
            }
            set
            {
                this.classification = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute()]
        public string WorkState
        {
            get
            {
                return this.workState;
            }
            set
            {
                this.workState = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute()]
        public string WorkEmail
        {
            get
            {
                return this.workEmail;
            }
            set
            {
                this.workEmail = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute()]
        public string WorkPhone
        {
            get
            {
                return this.workPhone;
            }
            set
            {
                this.workPhone = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute()]
        public string DepartmentOneCode
        {
            get
            {
                return this.departmentOneCode;
            }
            set
            {
                this.departmentOneCode = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute()]
        public string DepartmentOne
        {
            get
            {
                return this.departmentOne;
            }
            set
            {
                this.departmentOne = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute()]
        public string DepartmentTwoCode
        {
            get
            {
                return this.departmentTwoCode;
            }
            set
            {
                this.departmentTwoCode = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute()]
        public string DepartmentTwo
        {
            get
            {
                return this.departmentTwo;
            }
            set
            {
                this.departmentTwo = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute()]
        public string DepartmentThreeCode
        {
            get
            {
                return this.departmentThreeCode;
            }
            set
            {
                this.departmentThreeCode = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute()]
        public string DepartmentThree
        {
            get
            {
                return this.departmentThree;
            }
            set
            {
                this.departmentThree = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute()]
        public string PositionOneCode
        {
            get
            {
                return this.positionOneCode;
            }
            set
            {
                this.positionOneCode = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute()]
        public string PositionOne
        {
            get
            {
                return this.positionOne;
            }
            set
            {
                this.positionOne = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute()]
        public string PositionTwoCode
        {
            get
            {
                return this.positionTwoCode;
            }
            set
            {
                this.positionTwoCode = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute()]
        public string PositionTwo
        {
            get
            {
                return this.positionTwo;
            }
            set
            {
                this.positionTwo = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute()]
        public string PositionThreeCode
        {
            get
            {
                return this.positionThreeCode;
            }
            set
            {
                this.positionThreeCode = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute()]
        public string PositionThree
        {
            get
            {
                return this.positionThree;
            }
            set
            {
                this.positionThree = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute()]
        public string PayRateOne
        {
            get
            {
                return this.payRateOne;
            }
            set
            {
                this.payRateOne = value;
            }
        }

        /// <summary>
        /// The element name swaps the word order (PayRateOvertimeOne), so it does not match the
        /// property name. Documents must use the attribute's spelling.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("PayRateOvertimeOne")]
        public string PayRateOneOvertime
        {
            get
            {
                return this.payRateOneOvertime;
            }
            set
            {
                this.payRateOneOvertime = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute()]
        public string PayRateTwo
        {
            get
            {
                return this.payRateTwo;
            }
            set
            {
                this.payRateTwo = value;
            }
        }

        /// <summary>
        /// Same swapped order as the first tier: PayRateTwoOvertime is read from and written to
        /// PayRateOvertimeTwo.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("PayRateOvertimeTwo")]
        public string PayRateTwoOvertime
        {
            get
            {
                return this.payRateTwoOvertime;
            }
            set
            {
                this.payRateTwoOvertime = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute()]
        public string PayRateThree
        {
            get
            {
                return this.payRateThree;
            }
            set
            {
                this.payRateThree = value;
            }
        }

        /// <summary>
        /// Third tier of the same pattern: the element is PayRateOvertimeThree.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("PayRateOvertimeThree")]
        public string PayRateThreeOvertime
        {
            get
            {
                return this.payRateThreeOvertime;
            }
            set
            {
                this.payRateThreeOvertime = value;
            }
        }

        /// <summary>
        /// PerDiem and WeeklyPerDiem are separate elements. No value is derived from the other
        /// here.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute()]
        public string PerDiem
        {
            get
            {
                return this.perDiem;
            }
            set
            {
                this.perDiem = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute()]
        public string WeeklyPerDiem
        {
            get
            {
                return this.weeklyPerDiem;
            }
            set
            {
                this.weeklyPerDiem = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute()]
        public string BillingRate
        {
            get
            {
                return this.billingRate;
            }
            set
            {
                this.billingRate = value;
            }
        }

        /// <summary>
        /// AnnualSalary and MonthlySalary are independent strings, and neither is computed from the
        /// other in this class.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute()]
        public string AnnualSalary
        {
            get
            {
                return this.annualSalary;
            }
            set
            {
                this.annualSalary = value;
            }
        }

        /// <summary>
        /// The backing fields for this property and the three after it are declared below the
        /// properties, outside the private-fields region. C# allows fields anywhere in a class, so
        /// this has no effect on behavior.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute()]
        public string MonthlySalary
        {
            get
            {
                return this.monthlySalary;
            }
            set
            {
                this.monthlySalary = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute()]
        public string Commission
        {
            get
            {
                return this.commission;
            }
            set
            {
                this.commission = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute()]
        public string Driver
        {
            get
            {
                return this.driver;
            }
            set
            {
                this.driver = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute()]
        public string DrivingPersonalCar
        {
            get
            {
                return this.drivingPersonalCar;
            }
            set
            {
                this.drivingPersonalCar = value;
            }
        }

        /// <summary>
        /// Backing field for MonthlySalary. Its position in the class does not affect the XML
        /// element order or name.
        /// </summary>
        private string monthlySalary;

        private string commission;

        private string driver;

        private string drivingPersonalCar;
    }

    /// <summary>
    /// Location and contact details of a party. The city, state, zip and email properties use
    /// shorter or different element names (City, State, Zip, ContactEmail), while AddressStreet1
    /// and AddressStreet2 keep their property names.
    /// </summary>
    public class LocationInformation
    {

        #region Private fields

        /// <summary>
        /// Like every field here it is a string, so an identifier with leading zeros keeps them
        /// when read and written.
        /// </summary>
        private string partyID;

        private string name;

        private string locationNumber;

        private string legalName;

        /// <summary>
        /// Stored as given, with no format check or masking in this class.
        /// </summary>
        private string taxID;

        private string addressStreet1;

        private string addressStreet2;

        private string addressCity;

        private string addressState;

        private string addressZip;

        private string contactName;

        private string contactPhone;

        private string email;

        #endregion

        [System.Xml.Serialization.XmlElementAttribute()]
        public string PartyID
        {
            get
            {
                return this.partyID;
            }
            set
            {
                this.partyID = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute()]
        public string Name
        {
            get
            {
                return this.name;
            }
            set
            {
                this.name = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute()]
        public string LocationNumber
        {
            get
            {
                return this.locationNumber;
            }
            set
            {
                this.locationNumber = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute()]
        public string LegalName
        {
            get
            {
                return this.legalName;
            }
            set
            {
                this.legalName = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute()]
        public string TaxID
        {
            get
            {
                return this.taxID;
            }
            set
            {
                this.taxID = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute()]
        public string AddressStreet1
        {
            get
            {
                return this.addressStreet1;
            }
            set
            {
                this.addressStreet1 = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute()]
        public string AddressStreet2
        {
            get
            {
                return this.addressStreet2;
            }
            set
            {
                this.addressStreet2 = value;
            }
        }

        /// <summary>
        /// Serialized as City, not AddressCity. PostalAddress uses the same mapping, but School
        /// does not.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("City")]
        public string AddressCity
        {
            get
            {
                return this.addressCity;
            }
            set
            {
                this.addressCity = value;
            }
        }

        /// <summary>
        /// Serialized as State. Input that uses AddressState instead is not matched to this
        /// property.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("State")]
        public string AddressState
        {
            get
            {
                return this.addressState;
            }
            set
            {
                this.addressState = value;
            }
        }

        /// <summary>
        /// Serialized as Zip. Holding it as a string keeps forms such as leading zeros or
        /// hyphenated codes intact.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("Zip")]
        public string AddressZip
        {
            get
            {
                return this.addressZip;
            }
            set
            {
                this.addressZip = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute()]
        public string ContactName
        {
            get
            {
                return this.contactName;
            }
            set
            {
                this.contactName = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute()]
        public string ContactPhone
        {
            get
            {
                return this.contactPhone;
            }
            set
            {
                this.contactPhone = value;
            }
        }

        /// <summary>
        /// The XML name is ContactEmail, so the element sits with ContactName and ContactPhone in
        /// the document even though the property is just Email.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("ContactEmail")]
        public string Email
        {
            get
            {
                return this.email;
            }
            set
            {
                this.email = value;
            }
        }
    }

    #region ExportedEmployees
    /// <summary>
    /// Fixes the document root name. Without this attribute XmlSerializer would expect and write
    /// ExportedEmployees. No namespace is given, so the root must be unqualified.
    /// </summary>
    [System.Xml.Serialization.XmlRootAttribute(ElementName = "Standard_Export")]
    public class ExportedEmployees
    {
        /// <summary>
        /// Null until it is assigned or filled by deserialization. Code that reads Employees on a
        /// new instance must handle null.
        /// </summary>
        private List<Employee> employees;

        /// <summary>
        /// XmlElementAttribute on a list writes the items flat, each as an Employee_Information
        /// element directly under the root, with no wrapping element. Type = typeof(Employee) ties
        /// that element name to the Employee class.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("Employee_Information", Type = typeof(Employee))]
        public List<Employee> Employees
        {
            get
            {
                return employees;
            }
            set
            {
                this.employees = value;
            }
        }




        /// <summary>
        /// Gets the document's full markup from OuterXml and hands it to XmlSerializer through a
        /// StringReader, so the document is parsed a second time. A null xmlDoc throws
        /// NullReferenceException when OuterXml is read. A root that is not an unqualified
        /// Standard_Export element makes Deserialize throw InvalidOperationException. Elements with
        /// no matching property are skipped rather than rejected.
        /// </summary>
        public static ExportedEmployees DeserializeXML(XmlDocument xmlDoc)
        {
            // A serializer for the root type also covers the types reachable from it, here the
            // Employee items of the list.
            XmlSerializer ser = new XmlSerializer(typeof(ExportedEmployees));
            // OuterXml includes the root and all its descendants, so the reader sees the whole
            // document, not just a fragment.
            StringReader strReader = new System.IO.StringReader(xmlDoc.OuterXml);


            // The cast cannot fail for a successful read, because the serializer was built for
            // ExportedEmployees and returns that type or throws.
            return (ExportedEmployees)ser.Deserialize(strReader);
        }
    }
    #endregion
    #region PostalAddress
    /// <summary>
    /// An address with the same five values and element names as the address part of
    /// LocationInformation, in a separate class with no link to it.
    /// </summary>
    public class PostalAddress
    {

        private string addressStreet1;

        private string addressStreet2;

        private string addressCity;

        private string addressState;

        private string addressZip;

        /// <summary>
        /// AddressStreet1 and AddressStreet2 keep their property names as element names. Only city,
        /// state and zip are renamed below.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute()]
        public string AddressStreet1
        {
            get
            {
                return this.addressStreet1;
            }
            set
            {
                this.addressStreet1 = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute()]
        public string AddressStreet2
        {
            get
            {
                return this.addressStreet2;
            }
            set
            {
                this.addressStreet2 = value;
            }
        }

        /// <summary>
        /// Read from and written to City.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("City")]
        public string AddressCity
        {
            get
            {
                return this.addressCity;
            }
            set
            {
                this.addressCity = value;
            }
        }

        /// <summary>
        /// Read from and written to State.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("State")]
        public string AddressState
        {
            get
            {
                return this.addressState;
            }
            set
            {
                this.addressState = value;
            }
        }

        /// <summary>
        /// Read from and written to Zip.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute("Zip")]
        public string AddressZip
        {
            get
            {
                return this.addressZip;
            }
            set
            {
                this.addressZip = value;
            }
        }
    }
    #endregion
}
