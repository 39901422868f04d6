/*
 * Holds one education record as string properties that XmlSerializer maps to child elements named
 * exactly like the properties. None of the XmlElementAttribute markers here supply a name, so the
 * address elements are AddressCity, AddressState and AddressZip, unlike the City, State and Zip
 * used elsewhere in the namespace. Dates and degree values stay unparsed strings.
 */
using System.Xml;
using System.Xml.Serialization;
namespace FenbeVex
{
    #region School
    /// <summary>
    /// Each property only reads or writes its field. A null value is omitted when serializing, and
    /// an absent element leaves the field null.
    /// </summary>
    public class School
    {

        private string schoolName;

        private string schoolType;

        /// <summary>
        /// DegreeType and DegreeReceived are separate elements, and neither sets or checks the
        /// other.
        /// </summary>
        private string degreeType;

        private string degreeReceived;

        private string addressStreet1;

        private string addressStreet2;

        private string addressCity;

        private string addressState;

        private string addressZip;

        /// <summary>
        /// Kept as text, so no ordering between DateStart and DateEnd is enforced.
        /// </summary>
        private string dateStart;

        private string dateEnd;
        [System.Xml.Serialization.XmlElementAttribute()]
        public string SchoolName
        {
            get
            {
                return this.schoolName;
            }
            set
            {
                this.schoolName = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute()]
        public string SchoolType
        {
            get
            {
                return this.schoolType;
            }
            set
            {
                this.schoolType = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute()]
        public string DegreeType
        {
            get
            {
                return this.degreeType;
            }
            set
            {
                this.degreeType = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute()]
        public string DegreeReceived
        {
            get
            {
                return this.degreeReceived;
            }
            set
            {
                this.degreeReceived = value;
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
        /// The element is AddressCity, so XML using City for schools is not matched to this
        /// property.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute()]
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

        [System.Xml.Serialization.XmlElementAttribute()]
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

        [System.Xml.Serialization.XmlElementAttribute()]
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

        /// <summary>
        /// Any text is accepted. A value that is not a date still reads and writes unchanged.
        /// </summary>
        [System.Xml.Serialization.XmlElementAttribute()]
        public string DateStart
        {
            get
            {
                return this.dateStart;
            }
            set
            {
                this.dateStart = value;
            }
        }

        [System.Xml.Serialization.XmlElementAttribute()]
        public string DateEnd
        {
            get
            {
                return this.dateEnd;
            }
            set
            {
                this.dateEnd = value;
            }
        }
    }
    #endregion
}
