/*
 * Holds two maps from one-based column number to size, one for GP columns and one for bank
 * columns.
 */
using System.Collections.Generic;

namespace TWO.EzBankRec.BAL
{
    public class ColumnSettings
    {

        public Dictionary<short, short> GPColumnSizes { get; set; }
        public Dictionary<short, short> BankColumnSizes { get; set; }

        /// <summary>
        /// For example (3, 2) gives GP keys 1 to 3 and bank keys 1 to 2, each valued -1, while zero
        /// gives empty maps.
        /// </summary>
        public ColumnSettings(short gpColumns, short bankColumns)
        {
            GPColumnSizes = new Dictionary<short, short>();
            for (short i = 1; i <= gpColumns; i++)
                GPColumnSizes.Add(i, -1);

            BankColumnSizes = new Dictionary<short, short>();
            for (short i = 1; i <= bankColumns; i++)
                BankColumnSizes.Add(i, -1);
        }
    }
}
