/*
 * Covers ProcessConfig.GetProcessSettings, which reads one settings object from an XML document.
 * The settings cover automatching, per-checkbook options, column widths, OFX type mappings,
 * date-warning day counts and the SQL timeout, and each section left out keeps a default.
 */
using System;
using System.Xml.Linq;
using TWO.EzBankRec.BAL;
using Xunit;

namespace TWOEzBankRec.Tests
{
    public class ProcessConfigTests
    {
        [Fact]
        public void GetProcessSettings_ReadsEverySectionOfTheXml()
        {
            // A checkbook ID of ' first ' is trimmed and upper-cased to the key "FIRST". A
            // SourceType of 'DEBIT ' is trimmed too. In each Column element, the text is the
            // column number and Size is its width.
            var settings = ProcessConfig.GetProcessSettings(XDocument.Parse(@"
<ProcessSettings>
  <Automatching><UseGenericMatching>0</UseGenericMatching></Automatching>
  <CheckBookSettings><CheckBook ID=' first ' ><GenericAutoMatch>1</GenericAutoMatch></CheckBook></CheckBookSettings>
  <ColumnSettings>
    <GPColumns><Column Size='120'>2</Column><Column Size='0'>5</Column></GPColumns>
    <BankColumns><Column Size='80'>1</Column></BankColumns>
  </ColumnSettings>
  <Ofx><ImportSettings><TypeMappings><Map SourceType='DEBIT ' DestinationType='WDL'/><Map SourceType='CHECK' DestinationType='CHK'/></TypeMappings></ImportSettings></Ofx>
  <DateMatching><Deposits><DaysWarningDayCount>3</DaysWarningDayCount></Deposits><Checks><DaysWarningDayCount>30</DaysWarningDayCount></Checks></DateMatching>
  <Connection><Timeout>90</Timeout></Connection>
</ProcessSettings>"));

            Assert.False(settings.AutomatchSettings.UseGenericAutomatch);
            Assert.True(settings.CheckbookSettings["FIRST"].UseGenericAutomatch);
            Assert.Equal(120, settings.ColumnSettings.GPColumnSizes[2]);
            // The column with Size 0 is still stored, which makes two GP entries.
            Assert.Equal(2, settings.ColumnSettings.GPColumnSizes.Count);
            Assert.Equal(80, settings.ColumnSettings.BankColumnSizes[1]);
            Assert.Equal("WDL", settings.OfxSettings.Mappings["DEBIT"]);
            Assert.Equal(3, settings.DepositDaysWarning);
            Assert.Equal(30, settings.CheckDaysWarning);
            Assert.Equal(90, settings.SqlTimeOut);
        }

        [Fact]
        public void MissingSections_KeepTheDefaults()
        {
            // The defaults, from the assertions below: generic automatch on, no checkbooks, no
            // mappings, a 5-day deposit warning, a 15-day check warning and a 30-second timeout.
            var settings = ProcessConfig.GetProcessSettings(XDocument.Parse("<ProcessSettings><Automatching/></ProcessSettings>"));

            Assert.True(settings.AutomatchSettings.UseGenericAutomatch);
            Assert.Empty(settings.CheckbookSettings);
            Assert.Empty(settings.OfxSettings.Mappings);
            Assert.Equal(5, settings.DepositDaysWarning);
            Assert.Equal(15, settings.CheckDaysWarning);
            Assert.Equal(30, settings.SqlTimeOut);
        }

        [Fact]
        public void AColumnNamedTwice_IsRefused()
        {
            // Neither the root element name nor the column element names are checked. Only the
            // repeated column number 1 triggers the ArgumentException.
            var xml = XDocument.Parse("<S><Automatching/><ColumnSettings><BankColumns><C Size='1'>1</C><C Size='2'>1</C></BankColumns></ColumnSettings></S>");
            Assert.Throws<ArgumentException>(() => ProcessConfig.GetProcessSettings(xml));
        }
    }
}
