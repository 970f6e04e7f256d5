/*
 * Maps import record-type codes to display table names. ImportDDLTypes gives each record type a
 * fixed integer code. ToImportDDLType turns a short code into that enum by parsing the code's
 * decimal text. GetListOfTablenames builds a code-to-label dictionary, and GetTableName looks one
 * member up in it. A typical path is a short code passed through ToImportDDLType and then
 * GetTableName to get a label such as "(Sr.) GL Transaction Header". No state is shared between
 * calls, since the dictionary is rebuilt each time it is requested.
 */
using System.Collections.Generic;
using System.Linq;

namespace DRAVONIX.TMLUtilities
{
    /// <summary>
    /// Static class so that GetTableName and ToImportDDLType can be called as extension methods on
    /// ImportDDLTypes and short values.
    /// </summary>
    public static class TableNames
    {
        /// <summary>
        /// Each member's explicit value is the code ToImportDDLType parses and the key
        /// GetListOfTablenames uses. Members are grouped by area, not by value, so the numeric
        /// order jumps: BNKREC_IMPORTS_WORK at 22200 sits before GL_HDR at 22020. Each value
        /// appears once in this list. A new member given an existing value would become an alias of
        /// that code, and Enum.Parse and ToString would no longer tell the two apart. Every value
        /// fits in a short, which ToImportDDLType needs; a code above 32767 could not be reached
        /// through it.
        /// </summary>
        public enum ImportDDLTypes
        {
            /// <summary>
            /// Values must stay fixed because ToImportDDLType maps codes back to members by value;
            /// renumbering a member changes which member an existing code resolves to.
            /// </summary>
            TYPE_DDL_PM_VENDOR_ADDRESS = 22113,
            TYPE_DDL_PM_VENDOR = 22032,
            BNKREC_IMPORTS_WORK = 22200,
            GL_HDR = 22020,
            GL_DTL = 22021,
            CM_CHECKBOOK_MSTR = 22121,
            /// <summary>
            /// Apart from the checkbook, the CM members use the consecutive codes 22013 to 22018,
            /// though CM_WORK (22017) is listed after CM_TRANSFERS (22018); parsing and lookup go
            /// by value, not position.
            /// </summary>
            CM_DEPOSITS = 22013,
            CM_DISTRIBUTION = 22014,
            CM_RECEIPT = 22015,
            CM_RECONCILE = 22016,
            CM_TRANSFERS = 22018,
            CM_WORK = 22017,
            /// <summary>
            /// Each RM member has its own entry in GetListOfTablenames. A member added here without
            /// a matching dictionary entry makes GetTableName return null for it.
            /// </summary>
            RM_DTL = 22043,
            RM_HDR = 22044,
            RM_Commissions = 22159,
            RM_TAXES = 22160,
            RM_SCHED_PMTS = 22161,
            RM_VOID_TRXS = 22162,
            RM_UNAPPLY_TRXS = 22163,
            RM_DELETE_CUSTOMER = 22164,
            RM_DELETE_SALESPERSON = 22165,
            RM_CUSTOMER_CLASS = 22166,
            RM_PARENT = 22167,
            RM_CHILD = 22168,
            RM_DELETE_ADDRESSES = 22169,
            RM_PROSPECT = 22170,
            RM_SALESPERSON = 22171,
            RM_TERRITORY = 22172,
                /// <summary>
                /// This extra-indented run holds the consecutive codes 22126 to 22140; the
                /// indentation has no effect, since every value is explicit.
                /// </summary>
                IV_CLASS = 22126,
                IV_PLANNER = 22127,
                IV_CATEGORY = 22128,
                IV_PRICE_GROUP = 22129,
                IV_PRICE_LEVEL = 22130,
                IV_SITE_BIN = 22131,
                IV_UOM_SCHED_HDR = 22132,
                IV_UOM_SCHED_LINE = 22133,
                IV_SITE_MASTER = 22134,
                IV_ITEM_CURR = 22135,
                IV_ITEM_SITE = 22136,
                IV_ITEM_VENDOR = 22137,
                IV_ITEM_KIT = 22138,
                IV_ITEM_PRICE_LIST_HDR = 22139,
                IV_ITEM_PRICE_LIST_DTL = 22140,
            /// <summary>
            /// The transaction header and line use 22025 and 22026, while the transaction serial,
            /// lot, analytics and multi-bin members use 22186 to 22189. The whole transfer set,
            /// header and line included, runs 22190 to 22195, and each member maps to its own
            /// label.
            /// </summary>
            IV_TRX_HDR = 22025,
            IV_TRX_LINE = 22026,
            IV_TRX_SERIAL = 22186,
            IV_TRX_LOT = 22187,
            IV_TRX_ANALYTICS = 22188,
            IV_TRX_MULTI_BIN = 22189,
            IV_XFER_HDR = 22190,
            IV_XFER_LINE = 22191,
            IV_XFER_SERIAL = 22192,
            IV_XFER_LOT = 22193,
            IV_XFER_ANALYTICS = 22194,
            IV_XFER_MULTI_BIN = 22195,
            /// <summary>
            /// Payables codes are not in numeric order here (22029, 22030, 22027, 22031, 22028);
            /// only the value matters to parsing and lookup, so reordering these lines changes
            /// nothing.
            /// </summary>
            PM_MAN_CK_HDR = 22029,
            PM_DISTRIBUTIONS = 22030, // Payables Distributions
            PM_APPLIED = 22027, // Payables Applied Open
            PM_HDR = 22031, //Payables Trx Work
            PM_TRX_DISTRIBUTIONS = 22028, // Payables Trx Work Dist
            PM_TRX_TAX = 22184, //PM Work Tax Import
            PM_TRX_AA = 22198,
            /// <summary>
            /// Payroll setup members all use codes between 22141 and 22156. The payroll master
            /// members that follow mix low codes such as 22051 with higher ones such as 22154 and
            /// 22158, so a code's range does not tell setup from master.
            /// </summary>
            UPR_DEPARTMENT_SETP = 22141,
            UPR_EMPLOYEE_CLASS_SETP = 22142,
            UPR_LOCATION = 22143,
            UPR_PAYCODE_SETP = 22144,
            UPR_POSTITION_SETP = 22145,
            UPR_SHIFTCODE_SETP = 22146,
            UPR_SUPERVISOR_SETP = 22147,
            UPR_WORKERSCOMP_SETP = 22148,
            UPR_BENEFIT_SETP = 22156,
            UPR_BENEFIT_BASEDON_SETP = 22149,
            UPR_DEDUCTION_SETP = 22150,
            UPR_DEDUCTION_BASEDON_SETP = 22151,
            UPR_LOCALTAX_SETP = 22152,                                          
            UPR_LOCALTAX_DTL_SETP = 22153,                            
            UPR_BENEFIT_MASTER = 22052, // Payroll Benefit Import
            UPR_BENEFIT_BASEDON_MASTER = 22154, //22154 - Payroll Benefit Based On Import
            UPR_DEDUCTION_MASTER = 22053, // Payroll Deduction Import
            UPR_DEDUCTION_BASEDON_MASTER = 22155, //22155 - Payroll Deduction Based On Import
            UPR_EMPLOYEE = 22051,                 // Payroll Employee Import
            UPR_EMP_ADDRESS = 22061,              // Payroll Addresses
            UPR_LOCAL_MASTER = 22054,             // Payroll Local Tax Import
            UPR_PAY_TYPE_MASTER = 22056,          // Payroll Pay code Import
            UPR_STATE_MASTER = 22057,             // Payroll State Tax Import
            UPR_TAX_INFO_MASTER = 22058,          // Payroll Fed Tax Import
            UPR_EMPLOYEE_DELETE = 22158,            // Payroll Employee Import Deletes - Version B55.86
            /// <summary>
            /// Certified-check and manual-check headers and details each have their own member and
            /// dictionary label. UPR_MC_BATCH_HDR uses 22157, far from the manual check detail at
            /// 22059 and header at 22060.
            /// </summary>
            UPR_CC_BATCH_HDR = 22063, // Payroll Cert Checks Batch Header
            UPR_CC_CHECK_DTL = 22062, // Payroll Cert Checks Detail
            UPR_MC_BATCH_HDR = 22157,
            UPR_MC_CHECK_DTL = 22059, // Payroll Manual Checks Detail
            UPR_MC_CHECK_HDR = 22060, // Payroll Manual Checks Header
            /// <summary>
            /// Project members map to labels that start with "PML" in GetListOfTablenames, not with
            /// the JOB prefix used here, so searching the labels for a member name will not find
            /// them.
            /// </summary>
            JOB_MASTER = 22009, // Prj Mgt Import Projects
            JOB_RLJC_ADD_INFO = 22010, // Prj Mgt Import Projects RLJC information
            JOB_TIMESHEET_WORK = 22173, // Project Management TimesheetWork
            JOB_VOUCHER_HDR = 22174, // Project Management Voucher Header
            JOB_VOUCHER_DTL = 22175, // Project Management Voucher Detail
            JOB_TASK_SETP = 22177, // Project Management Task Code setup
            JOB_TASK_MSTR = 22178, // Project Management Task Code master
            JOB_CASETYPE_MSTR = 22179,
            JOB_LINKED_JOBS = 22180,
            JOB_COMPONENT_SETP = 22182,
            JOB_COMPONENT_MSTR = 22034,
            JOB_PROJ_COMPONENT_MSTR = 22183,
            CO_INET_ADDRESS = 22176, // Company Internet Address
            /// <summary>
            /// The POP_PO_* members map to "Purchase Order" labels, while the POP_RCPT_* members
            /// map to "POP Receipt" labels, so the label wording differs within this group.
            /// </summary>
            POP_PO_HDR = 22035, // PO Header
            POP_PO_LINE = 22036, // PO lines
            POP_PO_TAX = 22181, //POP PO Tax
            POP_RCPT_HDR = 22040, // Receiving header - aka - 	Translation: 22040 -> POP Receipts Work
            POP_RCPT_LINE = 22038, // Receiving Detail - aka - 	Translation: 22038 -> POP Receipts Work Line
            POP_RCPT_TAX = 22115, // POP Receipt Taxes - aka - 22115 -> POP Receipts Work Tax
            POP_RCPT_DIST = 22039, // POP Receipt Dist - 	Translation: 22039 -> POP Receipts Work Dist
            POP_RCPT_LOT = 22116, // Lot Numbers - 	Translation: 22116 -> POP Receipts Work Lot
            POP_RCPT_BIN = 22117, // Multilocation - 	Translation: 22117 ->  POP Receipts Work MC
            POP_RCPT_SERIAL = 22118, // Serial Numbers - 	Translation: 22118 -> POP Receipts Work S/N
            POP_RCPT_USR_DEFINED = 22119, // User deined information - 	Translation: 22119 -> POP Receipts Work Dex
            /// <summary>
            /// Members with the TYPE_DDL_ prefix are used the same way as the unprefixed ones; the
            /// prefix plays no part in parsing or lookup.
            /// </summary>
            TYPE_DDL_GL_COA = 22019, // COA Imports
            TYPE_DDL_GL_ACCOUNT_CAT = 22122, // Account Category Imports
            TYPE_DDL_GL_VAR_ALLOCATION = 22123, // Variable Alloc Acct Imports
            TYPE_DDL_GL_FIXED_ALLOCATION = 22124, // Fixed Allocation Acct Imports
            TYPE_DDL_GL_ACCOUNT_CURRENCIES = 22125, // Account Currecies Imports
            /// <summary>
            /// The invoicing header, line, payment, pick comment and tax members take codes from
            /// 22045 to 22050, while the SOP distribution and components members use 22112 and
            /// 22114, outside that run.
            /// </summary>
            TYPE_DDL_IVC_HDR = 22045, // SOP Invoicing HDR
            TYPE_DDL_IVC_LINE = 22046, // SOP Invoicing Line
            TYPE_DDL_IVC_PAYMENT = 22048, // SOP Invoicing Payment
            TYPE_DDL_IVC_PICK_CMT = 22050, // SOP Invoicing Pick Comments
            TYPE_DDL_SOP_DISTRIBUTION = 22112, // Distribution - last updated B44.63
            TYPE_DDL_SOP_COMPONENTS = 22114, // Components - added B44.63
            TYPE_DDL_IVC_TAX = 22049, // SOP Invoicing Tax
            TYPE_DDL_IV_BOM_BILL = 22011, // BOM Bill
            TYPE_DDL_IV_BOM_BILLCOMP = 22012, // BOM Component
            TYPE_DDL_IV_MASTER = 22022, // IV Item Master Import
            TYPE_DDL_IV_PRICES = 22023, // IV Item Prices Import
            TYPE_DDL_IV_QTY = 22024, // IV Item Qty Import
            /// <summary>
            /// These five members get labels beginning "(Sr.) Import" rather than a module
            /// abbreviation such as GL or RM.
            /// </summary>
            TYPE_DDL_JR_GROUP_HDR = 22069, // Import Group Header
            TYPE_DDL_JR_IMPORT_HDR = 22071, // Import Template Header
            TYPE_DDL_JR_IMPORT_MSTR = 22072, // Translation Detail Header
            TYPE_DDL_JR_SPECIFICATIONS = 22081, // Import Attributes
            TYPE_DDL_JR_TRANSLATIONS = 22082, // Translation Detail
            TYPE_DDL_RM_APPLIED_OPEN = 22041,
            TYPE_DDL_RM_CASH_WORK = 22042,
            TYPE_DDL_RM_CASH_DIST = 22120,
            TYPE_DDL_CUSTOMER = 22008, // Customer Import
            /// <summary>
            /// C# allows the trailing comma after the last member, so a new member can be appended
            /// without editing this line.
            /// </summary>
            TYPE_DDL_RM_CUST_ADDRESS = 22102,
        }

        /// <summary>
        /// Builds and returns a new Dictionary on each call. A caller may therefore add or remove
        /// entries without affecting later calls, but every lookup pays for building all entries
        /// again. Keys are ImportDDLTypes members, and values are display labels, each starting
        /// with "(Sr.) ". An enum member with no entry here gets null from GetTableName.
        /// </summary>
        public static Dictionary<ImportDDLTypes, string> GetListOfTablenames()
        {
            // The collection initializer calls Add for each pair, so listing a member twice would
            // throw ArgumentException every time this method runs. Check that a key is not already
            // present before adding a line. Entries are grouped by area, and their order does not
            // affect lookups.
            var dravonixTable = new Dictionary<ImportDDLTypes, string>
                            {
                                {ImportDDLTypes.BNKREC_IMPORTS_WORK, "(Sr.) Bank Trxs Import Work"},
                                {ImportDDLTypes.CO_INET_ADDRESS, "(Sr.) CMP Internet Addresses"},
                                {ImportDDLTypes.UPR_CC_BATCH_HDR, "(Sr.) UPR Trx Batch Header"},
                                {ImportDDLTypes.UPR_CC_CHECK_DTL, "(Sr.) UPR Transaction Detail"},
                                {ImportDDLTypes.UPR_MC_BATCH_HDR, "(Sr.) UPR Manual Check Batch Header"},
                                {ImportDDLTypes.UPR_MC_CHECK_HDR, "(Sr.) UPR Manual Check Header"},
                                {ImportDDLTypes.UPR_MC_CHECK_DTL, "(Sr.) UPR Manual Check Detail"},
                                {ImportDDLTypes.UPR_BENEFIT_MASTER, "(Sr.) UPR Benefit Master"},
                                {ImportDDLTypes.UPR_BENEFIT_BASEDON_MASTER, "(Sr.) UPR Benfit Based On Master"},
                                {ImportDDLTypes.UPR_DEDUCTION_MASTER, "(Sr.) UPR Employee Deduction Master"},
                                {ImportDDLTypes.UPR_DEDUCTION_BASEDON_MASTER, "(Sr.) UPR Deduction Based On Master"},
                                {ImportDDLTypes.UPR_EMPLOYEE, "(Sr.) UPR Employees Master"},
                                {ImportDDLTypes.UPR_EMP_ADDRESS, "(Sr.) UPR Addresses Master"},
                                {ImportDDLTypes.UPR_LOCAL_MASTER, "(Sr.) UPR Local Tax Master"},
                                {ImportDDLTypes.UPR_PAY_TYPE_MASTER, "(Sr.) UPR Pay Code Master"},
                                {ImportDDLTypes.UPR_STATE_MASTER, "(Sr.) UPR State Tax Master"},
                                {ImportDDLTypes.UPR_TAX_INFO_MASTER, "(Sr.) UPR Fed Tax Master"},
                                {ImportDDLTypes.UPR_EMPLOYEE_DELETE, "(Sr.) UPR Employee Delete"},
                                {ImportDDLTypes.UPR_DEPARTMENT_SETP, "(Sr.) UPR Department Setup"},
                                {ImportDDLTypes.UPR_EMPLOYEE_CLASS_SETP, "(Sr.) UPR Employee Class Setup"},
                                {ImportDDLTypes.UPR_LOCATION, "(Sr.) UPR Location Setup"},
                                {ImportDDLTypes.UPR_PAYCODE_SETP, "(Sr.) UPR Pay Code Setup"},
                                {ImportDDLTypes.UPR_POSTITION_SETP, "(Sr.) UPR Position Setup"},
                                {ImportDDLTypes.UPR_SHIFTCODE_SETP, "(Sr.) UPR Shift Code Setup"},
                                {ImportDDLTypes.UPR_SUPERVISOR_SETP, "(Sr.) UPR Supervisor Setup"},
                                {ImportDDLTypes.UPR_WORKERSCOMP_SETP, "(Sr.) UPR Workers Comp Setup"},
                                {ImportDDLTypes.UPR_BENEFIT_SETP, "(Sr.) UPR Benefit Setup"},
                                {ImportDDLTypes.UPR_BENEFIT_BASEDON_SETP, "(Sr.) UPR Benefit Based On Setup"},
                                {ImportDDLTypes.UPR_DEDUCTION_SETP, "(Sr.) UPR Deduction Setup"},
                                {ImportDDLTypes.UPR_DEDUCTION_BASEDON_SETP, "(Sr.) UPR Deduction Based On Setup"},
                                {ImportDDLTypes.UPR_LOCALTAX_SETP, "(Sr.) UPR Local Tax Setup"},
                                {ImportDDLTypes.UPR_LOCALTAX_DTL_SETP, "(Sr.) UPR Local Tax Detail Setup"},
                                {ImportDDLTypes.CM_DEPOSITS, "(Sr.) CM Banking Deposits"},
                                {ImportDDLTypes.CM_DISTRIBUTION, "(Sr.) CM Banking Distributions"},
                                {ImportDDLTypes.CM_RECEIPT, "(Sr.) CM Banking Receipts"},
                                {ImportDDLTypes.CM_RECONCILE, "(Sr.) CM Banking Reconcile"},
                                {ImportDDLTypes.CM_TRANSFERS, "(Sr.) CM Banking Transfers"},
                                {ImportDDLTypes.CM_CHECKBOOK_MSTR, "(Sr.) CM Banking Checkbook"},
                                {ImportDDLTypes.CM_WORK, "(Sr.) CM Banking Transactions"},
                                {ImportDDLTypes.TYPE_DDL_GL_COA, "(Sr.) GL Chart of Accounts"},
                                {ImportDDLTypes.TYPE_DDL_GL_ACCOUNT_CAT, "(Sr.) GL Account Categories"},
                                {ImportDDLTypes.TYPE_DDL_GL_VAR_ALLOCATION, "(Sr.) GL Variable Allocation Account"},
                                {ImportDDLTypes.TYPE_DDL_GL_FIXED_ALLOCATION, "(Sr.) GL Fixed Allocation Account"},
                                {ImportDDLTypes.TYPE_DDL_GL_ACCOUNT_CURRENCIES, "(Sr.) GL Account Currencies"},
                                {ImportDDLTypes.GL_DTL, "(Sr.) GL Transaction Detail"},
                                {ImportDDLTypes.GL_HDR, "(Sr.) GL Transaction Header"},
                                {ImportDDLTypes.TYPE_DDL_IVC_HDR, "(Sr.) SOP Invoicing Header"},
                                {ImportDDLTypes.TYPE_DDL_IVC_LINE, "(Sr.) SOP Invoicing Line Item"},
                                {ImportDDLTypes.TYPE_DDL_IVC_PAYMENT, "(Sr.) SOP Invoicing Payment"},
                                {ImportDDLTypes.TYPE_DDL_IVC_PICK_CMT, "(Sr.) SOP Invoicing Picking Comments"},
                                {ImportDDLTypes.TYPE_DDL_SOP_DISTRIBUTION,"(Sr.) SOP Invoicing Distributions"},
                                {ImportDDLTypes.TYPE_DDL_SOP_COMPONENTS, "(Sr.) SOP Invoicing Components"},
                                {ImportDDLTypes.TYPE_DDL_IVC_TAX, "(Sr.) SOP Invoicing Tax"},
                                {ImportDDLTypes.TYPE_DDL_IV_BOM_BILL, "(Sr.) BOM Bill Header"},
                                {ImportDDLTypes.TYPE_DDL_IV_BOM_BILLCOMP, "(Sr.) BOM Component"},
                                {ImportDDLTypes.IV_TRX_HDR, "(Sr.) IV Transaction Header"},
                                {ImportDDLTypes.IV_TRX_LINE, "(Sr.) IV Transaction Line Item"},
                                {ImportDDLTypes.IV_TRX_ANALYTICS, "(Sr.) IV Transaction Line Analytics"},
                                {ImportDDLTypes.IV_TRX_LOT, "(Sr.) IV Transaction Line Lot"},
                                {ImportDDLTypes.IV_TRX_MULTI_BIN, "(Sr.) IV Transaction Line Bin"},
                                {ImportDDLTypes.IV_TRX_SERIAL, "(Sr.) IV Transaction Line Serial"},
                                {ImportDDLTypes.IV_XFER_HDR, "(Sr.) IV Transfer Header"},
                                {ImportDDLTypes.IV_XFER_LINE, "(Sr.) IV Transfer Line Item"},
                                {ImportDDLTypes.IV_XFER_ANALYTICS, "(Sr.) IV Transfer Line Analytics"},
                                {ImportDDLTypes.IV_XFER_LOT, "(Sr.) IV Transfer Line Lot"},
                                {ImportDDLTypes.IV_XFER_MULTI_BIN, "(Sr.) IV Transfer Line Bin"},
                                {ImportDDLTypes.IV_XFER_SERIAL, "(Sr.) IV Transfer Line Serial"},
                                {ImportDDLTypes.TYPE_DDL_IV_MASTER, "(Sr.) IV Item Master"},
                                {ImportDDLTypes.TYPE_DDL_IV_PRICES, "(Sr.) IV Item Prices"},
                                {ImportDDLTypes.TYPE_DDL_IV_QTY, "(Sr.) IV Qty Master"},
                                {ImportDDLTypes.IV_CATEGORY, "(Sr.) IV Lot Category Master"},
                                {ImportDDLTypes.IV_CLASS, "(Sr.) IV Class Master"},
                                {ImportDDLTypes.IV_PLANNER, "(Sr.) IV Planner Master"},
                                {ImportDDLTypes.IV_PRICE_GROUP, "(Sr.) IV Price Group Master"},
                                {ImportDDLTypes.IV_PRICE_LEVEL, "(Sr.) IV Price Level Master"},
                                {ImportDDLTypes.IV_SITE_MASTER, "(Sr.) IV Site Master"},
                                {ImportDDLTypes.IV_SITE_BIN, "(Sr.) IV Site Bin Master"},
                                {ImportDDLTypes.IV_UOM_SCHED_HDR, "(Sr.) IV UOM Sched Header"},
                                {ImportDDLTypes.IV_UOM_SCHED_LINE, "(Sr.) IV UOM Sched Line"},
                                {ImportDDLTypes.IV_ITEM_CURR, "(Sr.) IV Item List Price"},
                                {ImportDDLTypes.IV_ITEM_SITE, "(Sr.) IV Item Site Records"},
                                {ImportDDLTypes.IV_ITEM_VENDOR, "(Sr.) IV Item Vendor Records"},
                                {ImportDDLTypes.IV_ITEM_KIT, "(Sr.) IV Item Kits"},
                                {ImportDDLTypes.IV_ITEM_PRICE_LIST_HDR, "(Sr.) IV Item Price List Header"},
                                {ImportDDLTypes.IV_ITEM_PRICE_LIST_DTL, "(Sr.) IV Item Price List Details"},
                                {ImportDDLTypes.JOB_COMPONENT_SETP, "(Sr.) PML Component Code Setup"},
                                {ImportDDLTypes.JOB_TASK_SETP, "(Sr.) PML Task Code Setup"},
                                {ImportDDLTypes.JOB_CASETYPE_MSTR, "(Sr.) PML Project Type Setup"},
                                {ImportDDLTypes.JOB_MASTER, "(Sr.) PML Project Master"},
                                {ImportDDLTypes.JOB_RLJC_ADD_INFO, "(Sr.) PML RLJC Additional Information"},
                                {ImportDDLTypes.JOB_TASK_MSTR, "(Sr.) PML Task Code Master"},
                                {ImportDDLTypes.JOB_COMPONENT_MSTR, "(Sr.) PML Component Code Master"},
                                {ImportDDLTypes.JOB_PROJ_COMPONENT_MSTR, "(Sr.) PML Project Component Master"},
                                {ImportDDLTypes.JOB_LINKED_JOBS, "(Sr.) PML Linked Projects"},
                                {ImportDDLTypes.JOB_TIMESHEET_WORK, "(Sr.) PML Time Sheet Work"},
                                {ImportDDLTypes.JOB_VOUCHER_HDR, "(Sr.) PML Voucher Header"},
                                {ImportDDLTypes.JOB_VOUCHER_DTL, "(Sr.) PML Voucher Detail"},
                                {ImportDDLTypes.TYPE_DDL_JR_GROUP_HDR, "(Sr.) Import Group Header"},
                                {ImportDDLTypes.TYPE_DDL_JR_IMPORT_HDR, "(Sr.) Import Template Header"},
                                {ImportDDLTypes.TYPE_DDL_JR_IMPORT_MSTR, "(Sr.) Import Template Mappings"},
                                {ImportDDLTypes.TYPE_DDL_JR_SPECIFICATIONS, "(Sr.) Import Attributes"},
                                {ImportDDLTypes.TYPE_DDL_JR_TRANSLATIONS,"(Sr.) Import Template Translations"},
                                {ImportDDLTypes.PM_HDR, "(Sr.) PM Transaction Header"},
                                {ImportDDLTypes.PM_TRX_DISTRIBUTIONS, "(Sr.) PM Transaction Distributions"},
                                {ImportDDLTypes.PM_DISTRIBUTIONS, "(Sr.) Payables Distribution"},
                                {ImportDDLTypes.PM_TRX_TAX, "(Sr.) PM Transaction Work Tax"},
                                {ImportDDLTypes.PM_MAN_CK_HDR, "(Sr.) PM Manual Check Header"},
                                {ImportDDLTypes.TYPE_DDL_PM_VENDOR, "(Sr.) PM Vendors"},
                                {ImportDDLTypes.TYPE_DDL_PM_VENDOR_ADDRESS, "(Sr.) PM Vendor Addresses"},
                                {ImportDDLTypes.PM_TRX_AA, "(Sr.) PM Transaction AA Dists"},
                                {ImportDDLTypes.POP_PO_HDR, "(Sr.) Purchase Order Header"},
                                {ImportDDLTypes.POP_PO_LINE, "(Sr.) Purchase OrderLine Items"},
                                {ImportDDLTypes.POP_PO_TAX, "(Sr.) Purchase Order Taxes"},
                                {ImportDDLTypes.POP_RCPT_DIST, "(Sr.) POP Receipt Distributions"},
                                {ImportDDLTypes.POP_RCPT_LINE, "(Sr.) POP Receipt Line Items"},
                                {ImportDDLTypes.POP_RCPT_HDR, "(Sr.) POP Reciept Header"},
                                {ImportDDLTypes.POP_RCPT_TAX, "(Sr.) POP Receipt Tax"},
                                {ImportDDLTypes.POP_RCPT_BIN, "(Sr.) POP Receipt Multi Bin"},
                                {ImportDDLTypes.POP_RCPT_LOT, "(Sr.) POP Receipt Lot Numbers"},
                                {ImportDDLTypes.POP_RCPT_SERIAL, "(Sr.) POP Receipt Serial Numbers"},
                                {ImportDDLTypes.POP_RCPT_USR_DEFINED, "(Sr.) POP Receipt User Defined"},
                                {ImportDDLTypes.TYPE_DDL_RM_APPLIED_OPEN, "(Sr.) RM Cash Applied Detail"},
                                {ImportDDLTypes.TYPE_DDL_RM_CASH_WORK, "(Sr.) RM Cash Receipts"},
                                {ImportDDLTypes.TYPE_DDL_RM_CASH_DIST, "(Sr.) RM Cash Distributions"},
                                {ImportDDLTypes.TYPE_DDL_CUSTOMER, "(Sr.) Customers"},
                                {ImportDDLTypes.TYPE_DDL_RM_CUST_ADDRESS, "(Sr.) Customer Addresses"},
                                {ImportDDLTypes.RM_Commissions, "(Sr.) RM Transaction Commissions"},
                                {ImportDDLTypes.RM_TAXES, "(Sr.) RM Trasaction Taxes"},
                                {ImportDDLTypes.RM_SCHED_PMTS, "(Sr.) RM Scheduled Payments"},
                                {ImportDDLTypes.RM_VOID_TRXS, "(Sr.) RM Void Transactions"},
                                {ImportDDLTypes.RM_UNAPPLY_TRXS, "(Sr.) RM Unapply Transactions"},
                                {ImportDDLTypes.RM_DELETE_CUSTOMER, "(Sr.) RM Delete Customers"},
                                {ImportDDLTypes.RM_DELETE_SALESPERSON, "(Sr.) RM Delete Salespersons"},
                                {ImportDDLTypes.RM_CUSTOMER_CLASS, "(Sr.) RM Customer Class"},
                                {ImportDDLTypes.RM_PARENT, "(Sr.) RM Parent ID Master"},
                                {ImportDDLTypes.RM_CHILD, "(Sr.) RM Parent Children"},
                                {ImportDDLTypes.RM_DELETE_ADDRESSES, "(Sr.) RM Delete Addresses"},
                                {ImportDDLTypes.RM_PROSPECT, "(Sr.) RM Prospects"},
                                {ImportDDLTypes.RM_SALESPERSON, "(Sr.) RM Salespersons"},
                                {ImportDDLTypes.RM_TERRITORY, "(Sr.) RM Territories"},
                                {ImportDDLTypes.RM_HDR, "(Sr.) RM Transaction Header"},
                                {ImportDDLTypes.RM_DTL, "(Sr.) RM Transacton Distributions"},
                            };

            // The dictionary is handed straight to the caller and no reference is kept, so nothing
            // persists between calls.
            return dravonixTable;
        }

        /// <summary>
        /// Extension on ImportDDLTypes that returns the trimmed label for recordType, or null when
        /// the dictionary has no entry for it. For example, ImportDDLTypes.CM_DEPOSITS gives "(Sr.)
        /// CM Banking Deposits".
        /// </summary>
        public static string GetTableName(this ImportDDLTypes recordType)
        {
            // Filters a freshly built dictionary by key with a linear scan instead of the indexer,
            // so a member without an entry yields an empty sequence rather than
            // KeyNotFoundException. Trim strips leading and trailing whitespace from the label.
            // The labels as written have none, so it only matters if a padded label is added. The
            // query is deferred and runs only when SingleOrDefault enumerates it.
            var table =
                GetListOfTablenames()
                    .Where(r => r.Key == recordType)
                    .Select(r => r.Value.Trim());
            // Dictionary keys are unique, so at most one pair matches and SingleOrDefault cannot
            // throw for multiple matches. With no match it returns null, the default for string.
            return table.SingleOrDefault();
        }

        /// <summary>
        /// Extension on short that turns a code into its ImportDDLTypes member by parsing the
        /// code's decimal text. For example, (short)22020 becomes "22020", which parses to GL_HDR,
        /// and GetTableName on that gives "(Sr.) GL Transaction Header".
        /// </summary>
        public static ImportDDLTypes ToImportDDLType(this short recordType)
        {
            // Enum.Parse accepts a numeric string even when no member has that value. An unknown
            // code such as 1 therefore returns an undefined ImportDDLTypes value instead of
            // throwing, and GetTableName then returns null for it. The cast only changes the
            // static type of the boxed result that Enum.Parse returns.
            return (ImportDDLTypes) System.Enum.Parse(typeof (ImportDDLTypes), recordType.ToString());
        }
    }

}
