/*
 * Reads a ConfigFileInfo schema into one ImportMappings object, which ProcessFiles then uses for
 * every source row. GetConfigProperties first fills six fixed column mappings and the incoming
 * date format. When the TrxAmountColumn section is enabled, it reads the DeterminationModel and
 * builds either a complex or a simple single-amount-column model. Last, it loads the transaction
 * type translations and the excluded types, each only when its section reports Enabled. All
 * lookups go through ConfigHelper.GetConfigInfo, and BlankToZero turns blank numeric or boolean
 * settings into "0" before they are converted.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Linq;
using System.Reflection;

using TWO.Xml;
using TWO.Shared;
using DRAVONIX.Exceptions;
using ezBankRecFileFormatter.Shared;

using static ezBankRecFileFormatter.Descriptor;

namespace ezBankRecFileFormatter.BAL
{
    /// <summary>
    /// Extension methods on ConfigFileInfo. GetConfigProperties is the entry point and calls the
    /// other five to decide which optional sections to load. The others can also be called on their
    /// own, but each expects the schema elements it reads to be present.
    /// </summary>
    public static class ConfigProcessing
    {
        /// <summary>
        /// Take the schema sent in and populate properties
        /// </summary>
        public static ImportMappings GetConfigProperties(this ConfigFileInfo configFile)
        {
            //---------------------------------------------
            // Decalre the return value
            //---------------------------------------------
            ImportMappings im = new ImportMappings();

            //---------------------------------------------
            // Populate the required values
            im.TrxType = new Mapping()
            {
                DestColumn = FieldTypes.TrxType,
                SourceColumn = Common.ToInt(ConfigHelper.GetConfigInfo(configFile
                                                , Messages.TrxTypeTag, Messages.SourceColumnNumberTag, false)
                                                                        .BlankToZero())
            };

            // Each Mapping pairs a 1-based column position in the source row with its output
            // field. A null or empty setting becomes "0" through BlankToZero before Common.ToInt
            // converts it.
            im.TrxDate = new Mapping()
            {
                DestColumn = FieldTypes.TrxDate,
                SourceColumn = Common.ToInt(ConfigHelper.GetConfigInfo(configFile
                                                            , Messages.TrxDateTag, Messages.SourceColumnNumberTag, false)
                                                                        .BlankToZero())
            };

            // ResolveMapping keeps only the first 20 characters of the value read from this
            // column.
            im.Docnumber = new Mapping()
            {
                DestColumn = FieldTypes.DocumentNumber,
                SourceColumn = Common.ToInt(ConfigHelper.GetConfigInfo(configFile
                                                            , Messages.TrxDocumentTag, Messages.SourceColumnNumberTag, false)
                                                                        .BlankToZero())
            };
            // ResolveMapping keeps only the first 30 characters of the value read from this
            // column.
            im.Description = new Mapping()
            {
                DestColumn = FieldTypes.Description,
                SourceColumn = Common.ToInt(ConfigHelper.GetConfigInfo(configFile
                                                            , Messages.TrxDescriptionTag, Messages.SourceColumnNumberTag, false)
                                                                        .BlankToZero())
            };

            // The separate DepositAmount and CheckAmount columns are read by ResolveMapping only
            // when neither single-column model is flagged. CheckAmount feeds the PaymentAmount
            // output field.
            im.DepositAmount = new Mapping()
            {
                DestColumn = FieldTypes.DepositAmount,
                SourceColumn = Common.ToInt(ConfigHelper.GetConfigInfo(configFile
                                                            , Messages.TrxDepositAmtTag, Messages.SourceColumnNumberTag, false)
                                                                        .BlankToZero())
            };

            im.CheckAmount = new Mapping()
            {
                DestColumn = FieldTypes.CheckAmount,
                SourceColumn = Common.ToInt(ConfigHelper.GetConfigInfo(configFile
                                                            , Messages.TrxPaymentAmtTag, Messages.SourceColumnNumberTag, false)
                                                                        .BlankToZero())
            };

            // This value is not passed through BlankToZero. ToDateTime receives it exactly as
            // written for every row, and it parses exactly with it when the format has no '-', '/'
            // or '.' separator.
            im.DateIncommingFormat = ConfigHelper.GetConfigInfo(configFile, Messages.TrxDateTag, Messages.DateFormatTag, false);
                

            //---------------------------------------------
            if (configFile.IsSingleColumnAmountEnabled())
            {

                //---------------------------------------------
                // Add in both amount fields and the mapping.
                // Test to see which of the two complex cases it is.
                IEnumerable<XElement> child = ConfigHelper.GetConfigInfo(configFile, Messages.ConfigTag, Messages.TrxAmountColumnTag);
                // The Model attribute of DeterminationModel under Config/TrxAmountColumn chooses
                // how a single amount column is split into deposits and payments.
                string deterModel = ConfigHelper.GetConfigInfo(configFile, child, Messages.DeterminationModelTag, Messages.ModelAttribTag);

                // The string switch is case-sensitive, so a Model of "complex" or "simple" falls
                // through to the default branch and throws.
                switch (deterModel)
                {
                    case "Complex":
                        {
                            child = ConfigHelper.GetConfigInfo(configFile, Messages.TrxAmountColumnTag, Messages.ComplexModelTag);
                            // Complex settings are loaded only when FieldIndicator's Enabled
                            // attribute converts to true. Otherwise neither ComplexTypeUsed nor
                            // SimpleTypeUsed is set, and ResolveMapping falls back to the separate
                            // DepositAmount and CheckAmount columns. In the complex layout,
                            // SingleColumnSourceColumn holds the amount. Deposits and Payments
                            // each name an indicator column plus the list of indicator values that
                            // send the amount to their side.
                            if (Common.ToBool(ConfigHelper.GetConfigInfo(configFile, child, Messages.FieldIndicatorTag, Messages.EnabledTag).BlankToZero()))
                            {
                                //-----------------------------------------
                                // Add source column for the master
                                // source field
                                ComplexModel cmp = new ComplexModel()
                                {
                                    SourceColumn = Common.ToInt(ConfigHelper.GetConfigInfo(configFile, Messages.TrxAmountColumnTag, Messages.SingleColumnSourceTag, false)
                                                                        .BlankToZero()),
                                    Deposits = new ComplexType()
                                    {
                                        SourceColumn = Common.ToInt(ConfigHelper.GetConfigInfo(configFile
                                        , Messages.DepositsTag, Messages.SourceColumnNumberTag, false).BlankToZero()),
                                        Values = ConfigHelper.GetConfigInfo(configFile, Messages.DepositsTag, Messages.ValuesTag)
                                                                        .ToList(Messages.ValueTag)
                                    },
                                    Payments = new ComplexType()
                                    {
                                        SourceColumn = Common.ToInt(ConfigHelper.GetConfigInfo(configFile
                                        , Messages.PaymentsTag, Messages.SourceColumnNumberTag, false).BlankToZero()),
                                        Values = ConfigHelper.GetConfigInfo(configFile
                                        , Messages.PaymentsTag, Messages.ValuesTag).ToList(Messages.ValueTag)
                                    }
                                };

                                //-----------------------------------------
                                // Indicate a complex type is in use and set up model
                                im.ComplexTypeUsed = true;
                                // The flag and the model are set together because ResolveMapping
                                // tests ComplexTypeUsed and then reads ComplexModel's columns and
                                // value lists directly.
                                im.ComplexModel = cmp;

                            }
                        }
                        break;
                    case "Simple":
                        {
                            // The simple layout reads one signed amount column. Negatives names
                            // which side negative values belong to, and ResolveMapping compares it
                            // with "Payments" to pick the side for each row.
                            SimpleModel simple = new SimpleModel()
                            {
                                SimpleType = new SimpleType()
                                {
                                    SourceColumn = Common.ToInt(ConfigHelper.GetConfigInfo(configFile, Messages.SimpleModelTag, Messages.SourceColumnNumberTag, false)
                                                        .BlankToZero()),
                                    Negatives = ConfigHelper.GetConfigInfo(configFile, Messages.SimpleModelTag, Messages.NegativesTag, false)
                                }
                            };
                            //-----------------------------------------
                            // Indiacte a simple model is in use and set up model
                            im.SimpleTypeUsed = true;
                            // SimpleTypeUsed is set only here; ComplexTypeUsed is set only in the
                            // complex branch, so at most one flag ends up true.
                            im.SimpleModel = simple;
                        }
                        break;
                    default:
                        // Any other Model value, including an empty or missing one, aborts with
                        // that value and this method's name in the exception message.
                        throw new OutOfRangeException(deterModel + "-" + System.Reflection.MethodBase.GetCurrentMethod().Name.Trim());
                }
            }


            //-----------------------------------------
            // Check for translations parameters
            if (configFile.ExistsTranslations())
            {
                // When translations are not enabled, Translations keeps its default of null.
                im.Translations = configFile.PopulateTranslations();
            }

            //-----------------------------------------
            // Check for excludes
            if (configFile.ExistsExcludes())
            {
                // When excludes are not enabled, ExcludedTypes keeps the empty list created by the
                // ImportMappings constructor, so the exclusion check in ParseFile matches nothing.
                im.ExcludedTypes = configFile.PopulateExcludes();
            }


            return im;
        }

        /// <summary>
        /// Check to see if the transaction type translations are enabled.
        /// </summary>
        public static bool ExistsTranslations(this ConfigFileInfo configfile)
        {

            // Returns true only when the Enabled attribute on the TrxType/Translations result
            // converts to true, with a blank value first becoming "0". SingleOrDefault throws
            // InvalidOperationException if more than one Enabled attribute is found across the
            // returned elements.
            IEnumerable<XElement> TrxCol = ConfigHelper.GetConfigInfo(configfile, Messages.TrxTypeTag, Messages.TranslationsTag);

            if (Common.ToBool(TrxCol.Attributes(Messages.EnabledTag).SingleOrDefault().Value.BlankToZero()))
            {
                return true;
            }

            return false;

        }

        /// <summary>
        /// Check to see if the excluded transaction types section exists and is enabled.
        /// </summary>
        public static bool ExistsExcludes(this ConfigFileInfo configfile)
        {

            // IsNull either returns false or throws ArgumentException naming the tag. So a missing
            // TrxType element or a missing ExcludedTypes child raises an exception here rather
            // than making this method return false.
            IEnumerable<XElement> TrxCol = ConfigHelper.GetConfigInfo(configfile, Messages.ConfigTag, Messages.TrxTypeTag);

            //-----------------------------------------
            // Check to see if the config value exists at all.
            if (!TrxCol.SingleOrDefault().IsNull(Messages.ExcludedTypesTag, TagTypes.Element))
            {

                //-----------------------------------------
                // Check to see if this config is turned on.
                if (Common.ToBool(TrxCol.Elements(Messages.ExcludedTypesTag).SingleOrDefault().Attributes(Messages.EnabledTag).SingleOrDefault().Value.BlankToZero()))
                {
                    return true;
                }

                // The ExcludedTypes section exists, but its Enabled attribute does not convert to
                // true.
                return false;

            }
            return false;

        }

        /// <summary>
        /// Builds one TranslationType per bank rec code. Each Source list holds the trimmed Value
        /// children of the matching code element under TrxType. For example, a CHK element with
        /// Value children "Check" and "CK" maps both source types to CHK. ToBankRecType later skips
        /// empty values and throws if one value is listed under two codes.
        /// </summary>
        public static Translations PopulateTranslations(this ConfigFileInfo configfile)
        {
            Translations translations = new Translations()
            {
                Check = new TranslationType()
                {
                    BankRecType = BankRecTypes.CHK,
                    Source = ConfigHelper.GetConfigInfo(configfile, Messages.TrxTypeTag, Messages.CHKTag).ToList(Messages.ValueTag)
                },
                Decrease = new TranslationType()
                {
                    BankRecType = BankRecTypes.DEC,
                    Source = ConfigHelper.GetConfigInfo(configfile, Messages.TrxTypeTag, Messages.DECTag).ToList(Messages.ValueTag)
                },
                Deposit = new TranslationType()
                {
                    BankRecType = BankRecTypes.DEP,
                    Source = ConfigHelper.GetConfigInfo(configfile, Messages.TrxTypeTag, Messages.DEPTag).ToList(Messages.ValueTag)
                },
                Increase = new TranslationType()
                {
                    BankRecType = BankRecTypes.INC,
                    Source = ConfigHelper.GetConfigInfo(configfile, Messages.TrxTypeTag, Messages.INCTag).ToList(Messages.ValueTag)
                },
                Receipt = new TranslationType()
                {
                    BankRecType = BankRecTypes.REC,
                    Source = ConfigHelper.GetConfigInfo(configfile, Messages.TrxTypeTag, Messages.RECTag).ToList(Messages.ValueTag)
                },
                Transfer = new TranslationType()
                {
                    BankRecType = BankRecTypes.XFR,
                    Source = ConfigHelper.GetConfigInfo(configfile, Messages.TrxTypeTag, Messages.XFRTag).ToList(Messages.ValueTag)
                },
                Withdrawl = new TranslationType()
                {
                    BankRecType = BankRecTypes.WDL,
                    Source = ConfigHelper.GetConfigInfo(configfile, Messages.TrxTypeTag, Messages.WDLTag).ToList(Messages.ValueTag)
                }
            };


            return translations;
        }

        /// <summary>
        /// Collects the text of every child of ExcludedTypes, whatever that child's element name,
        /// untrimmed and in document order. ParseFile compares these strings against the raw source
        /// transaction types.
        /// </summary>
        public static List<string> PopulateExcludes(this ConfigFileInfo configfile)
        {
            List<string> excludes = new List<string>();

            // The SingleOrDefault calls below need this lookup to return at most one TrxType
            // element; more than one throws InvalidOperationException.
            IEnumerable<XElement> TrxCol = ConfigHelper.GetConfigInfo(configfile, Messages.TrxTypeTag);

            //-----------------------------------------
            // Check to see if the config value exists at all.
            if (!TrxCol.SingleOrDefault().IsNull(Messages.ExcludedTypesTag, TagTypes.Element))
            {

                IEnumerable<XElement> tags = TrxCol.SingleOrDefault().Elements(Messages.ExcludedTypesTag);

                // Elements<XElement>() walks the children of each ExcludedTypes element found, so
                // entries from several such sections would be merged into one list.
                foreach (XElement exclTag in tags.Elements<XElement>())
                {
                    excludes.Add(exclTag.Value);
                }

            }
            else
            {
                throw new Exception(Messages.ExceptionConfigExcludesSectionMissing);
            }

            return excludes;
        }

        /// <summary>
        /// Returns true only when the Enabled attribute on Config/TrxAmountColumn converts to true,
        /// with a blank value first becoming "0". GetConfigProperties uses the result to decide
        /// whether a DeterminationModel is read at all.
        /// </summary>
        public static Boolean IsSingleColumnAmountEnabled(this ConfigFileInfo configfile)
        {

            IEnumerable<XElement> TrxCol = ConfigHelper.GetConfigInfo(configfile, Messages.ConfigTag, Messages.TrxAmountColumnTag);

            if (Common.ToBool(TrxCol.Attributes(Messages.EnabledTag).SingleOrDefault().Value.BlankToZero()))
            {
                return true;
            }

            return false;

        }
    }
}
