/*
 * Tests for ExportedEmployees.DeserializeXML, each building an XmlDocument from text through Read
 * and checking the returned object. One test loads a sample export and checks values from each
 * section, including nested objects and lists, so a section left unread fails an assertion. The
 * other requires that a document with a different root element throw InvalidOperationException.
 */
using System;
using System.IO;
using System.Xml;
using FenbeVex;
using Xunit;

public class ExportedEmployeesTests
{
    /// <summary>
    /// LoadXml parses the text first, so malformed XML throws XmlException before DeserializeXML
    /// runs.
    /// </summary>
    static ExportedEmployees Read(string xml)
    {
        XmlDocument doc = new XmlDocument();
        doc.LoadXml(xml);
        return ExportedEmployees.DeserializeXML(doc);
    }

    [Fact]
    public void DeserializeXMLReadsEverySectionIntoItsProperty()
    {
        // The sample file is looked up beside the test assembly, so it has to be copied to the
        // build output.
        ExportedEmployees export = Read(File.ReadAllText(Path.Combine(AppContext.BaseDirectory, "Standard_Export.xml")));

        Assert.Equal(2, export.Employees.Count);
        // Employees are expected in document order: index 0 is Ann, index 1 is the Evans record.
        Employee ann = export.Employees[0];
        Assert.Equal("Evans", export.Employees[1].NameLast);
        Assert.Equal(new[] { "Ms.", "Ann", "B", "Carter", "Annie", "Anna", "1990-04-02", "123-45-6789" },
            new[] { ann.NamePrefix, ann.NameFirst, ann.NameMiddle, ann.NameLast, ann.NameNickname, ann.NamePreferred, ann.BirthDate, ann.SSN });
        // Amounts are compared as strings, so "25.00" must keep its trailing zeros.
        Assert.Equal("25.00", ann.FederalAdditionalAmountWithheld);
        Assert.Equal("5.00", ann.StateAdditionalAmountWithheld);
        Assert.Equal("ACME", ann.CompanyInfo.CompanyNumber);
        Assert.Equal("Dayton", ann.CompanyInfo.AddressCity);
        Assert.Equal("12", ann.LocationInfo.LocationNumber);
        Assert.Equal("site@example.com", ann.LocationInfo.Email);
        Assert.Equal("1001", ann.HRInformation.EmployeeID);
        Assert.Equal("27.75", ann.HRInformation.PayRateOneOvertime);
        Assert.Equal(new[] { "1 First St", "2 Second St" }, ann.AddressHistory.ConvertAll(a => a.AddressStreet1));
        Assert.Equal(new[] { "Akron", "OH", "44301" }, new[] { ann.AddressHistory[0].AddressCity, ann.AddressHistory[0].AddressState, ann.AddressHistory[0].AddressZip });
        Assert.Equal("Kent", ann.PostalAddressInformation.AddressCity);
        Assert.Equal(new[] { "Bob", "Carter", "Canton" }, new[] { ann.EmergencyContacts[0].NameFirst, ann.EmergencyContacts[0].NameLast, ann.EmergencyContacts[0].AddressCity });
        Assert.Equal(new[] { "Widgets Inc", "PA", "2020-01-31" }, new[] { ann.EmploymentHistory[0].Employer, ann.EmploymentHistory[0].AddressState, ann.EmploymentHistory[0].DateTo });
        Assert.Equal(new[] { "Ref One", "Ref Two" }, ann.References.ConvertAll(r => r.Name));
        Assert.Equal("44302", ann.CriminalHistory[0].AddressZip);
        // Account numbers are compared as text, so leading zeros such as those in "000123" must
        // survive.
        Assert.Equal(new[] { "000123", "000456" }, ann.DirectDepositAccounts.ConvertAll(d => d.AccountNumber));
        Assert.Equal("Columbus", ann.DirectDepositAccounts[0].AddressCity);
        Assert.Equal("Yes", ann.EEO.Asian);
        Assert.Equal("EV-9", ann.I9.EverifyCaseNumber);
        Assert.Equal(new[] { "State U", "City College" }, ann.EducationHistory.ConvertAll(s => s.SchoolName));
        Assert.Equal("Athens", ann.EducationHistory[0].AddressCity);
    }

    [Fact]
    public void DeserializeXMLRefusesAnotherRoot()
    {
        // Only the root name differs here, since the Employee_Information child is still present.
        Assert.Throws<InvalidOperationException>(() => Read("<Other_Export><Employee_Information /></Other_Export>"));
    }
}
