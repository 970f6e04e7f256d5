/*
 * Covers the extension methods that convert transaction type names and short codes to each other
 * and to the bank-rec enum. It also covers the methods that map import record-type codes to enum
 * members and table names.
 */
using System;
using DRAVONIX.TMLUtilities;
using Xunit;
using static DRAVONIX.TMLUtilities.BankRec;
using static DRAVONIX.TMLUtilities.TableNames;

namespace TMLUtilities.Tests
{
    public class CodeTableTests
    {
        [Fact]
        public void TransactionTypes_ConvertBetweenNamesCodesAndBankRecTypes()
        {
            Assert.Equal(3, "Check".ToTrxType());
            Assert.Equal(104, "ReconServiceAdjustment".ToTrxType());
            Assert.Equal(dravonixBankTrxTypes.WDL, ((short)4).ToDravonixBankTrxType());
            // A code converted to the enum and back returns the same number.
            Assert.Equal(5, ((short)5).ToDravonixBankTrxType().ToTrxType());
        }

        [Fact]
        public void UnknownTransactionType_Throws()
        {
            // A name that is not in the list throws; it does not fall back to a default code.
            Assert.Throws<ArgumentException>(() => "Cheque".ToTrxType());
        }

        [Fact]
        public void ImportTableNames_FollowTheirRecordTypeCode()
        {
            Assert.Equal(ImportDDLTypes.BNKREC_IMPORTS_WORK, ((short)22200).ToImportDDLType());
            Assert.Equal("(Sr.) Bank Trxs Import Work", ((short)22200).ToImportDDLType().GetTableName());
            Assert.Equal("(Sr.) CMP Internet Addresses", ImportDDLTypes.CO_INET_ADDRESS.GetTableName());
        }
    }
}
