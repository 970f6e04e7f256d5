/*
 * Reflection helpers that compare and copy same-named properties between any two objects, plus a
 * transaction-scope factory. The property helpers match by name alone, so the two types need not
 * be related.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Linq.Expressions;
using TWO.SMTP;
using TWO.Shared;
using System.Transactions;
using System.Data.Linq;

namespace TWO.Data {
    public static class LinqHelper {
        /// <summary>
        /// Joins any ambient transaction or starts a ReadCommitted one with the maximum allowed
        /// timeout; disposing the returned scope ends it.
        /// </summary>
        public static TransactionScope CreateTransactionScope(this Connection.Connection connClass) {
            var tranOptions = new TransactionOptions {
                IsolationLevel = IsolationLevel.ReadCommitted,
                Timeout = TransactionManager.MaximumTimeout,
            };
            return new TransactionScope(TransactionScopeOption.Required, tranOptions);
        }

        #region Comparing the Linq Data Values
        /// <summary>
        /// Returns false at the first same-named property whose values differ as trimmed strings;
        /// properties missing on T are ignored. Convert.ToString turns null into an empty string,
        /// so null, "" and "  " compare equal.
        /// </summary>
        public static bool CompareData(this object S, object T, List<string> SkipFields = null) {
            foreach (PropertyInfo propSource in S.GetType().GetProperties()) {
                if (SkipFields == null || !SkipFields.Contains(propSource.Name)) {
                    try {
                        foreach (PropertyInfo propTarget in T.GetType().GetProperties()) {
                            if (propTarget.Name == propSource.Name) {
                                if (Convert.ToString(propTarget.GetValue(T, null)).Trim() != Convert.ToString(propSource.GetValue(S, null)).Trim()) {
                                    return false;
                                }
                            }
                        }
                    }
                    catch (Exception) {
                        throw;
                    }
                }
            }
            return true;
        }
        #endregion

        #region Copying the Variables from from one object to another
        /// <summary>
        /// An enxented method to copy the property data from the source object and copy it to the target object
        /// </summary>
        /// <param name="S"></param>
        /// <param name="T"></param>
        /// <param name="PreservedValues"></param>
        /// <returns></returns>
        public static List<string> CopyTo(this object S, object T, List<string> PreservedValues = null) {
            // CurTerr records the target property being examined. When ChangeType or SetValue
            // throws it still names the matched target, and that name goes into the error list.
            string CurTerr = string.Empty;

            List<string> errorList = new List<string>();
            foreach (PropertyInfo propSource in S.GetType().GetProperties()) {
                if (PreservedValues == null || !PreservedValues.Contains(propSource.Name)) {
                    try {
                        foreach (PropertyInfo propTarget in T.GetType().GetProperties()) {
                            CurTerr = propTarget.Name;
                            if (propTarget.Name == propSource.Name) {
                                // A Nullable<T> target converts to T. A null source then sets
                                // null; for other value types ChangeType(null) throws and the
                                // failure is recorded.
                                Type nullable = (Common.IsNullableType(propTarget.PropertyType)) ? Nullable.GetUnderlyingType(propTarget.PropertyType) : propTarget.PropertyType;
                                object sourceValue = propSource.GetValue(S, null);
                                // Example: the string "42" copied to an int? target becomes the
                                // int 42 through ChangeType and is stored as the nullable's value.
                                propTarget.SetValue(T, (sourceValue == null && nullable != propTarget.PropertyType) ? null : Convert.ChangeType(sourceValue, nullable));
                            }
                        }
                    }
                    catch (Exception) {
                        // A failure ends the scan of target properties for this source property
                        // only; copying goes on with the next one, so an empty list means every
                        // matched property copied.
                        errorList.Add(CurTerr);
                    }
                }
            }

            return errorList;
        }
        #endregion
    }
}
