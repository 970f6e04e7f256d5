// Stand-in for Microsoft SQL Server: the SQL Server data types (as declared in T-SQL and as sent in TDS).
using System;
using System.Globalization;
using System.Text;

namespace SqlServerStandIn
{
    enum TypeKind { Null, Bit, TinyInt, SmallInt, Int, BigInt, Decimal, Money, SmallMoney, Float, Real, DateTime, SmallDateTime, Date,
        Char, VarChar, NChar, NVarChar, Text, NText, Binary, VarBinary, Image, UniqueIdentifier }

    /// <summary>A SQL Server type: kind plus length (characters/bytes, -1 = MAX) or precision/scale.</summary>
    sealed class SqlType
    {
        public TypeKind Kind;
        public int Length;      // char/binary length; -1 = max
        public byte Precision, Scale;

        public SqlType(TypeKind k, int len = 0, byte prec = 0, byte scale = 0) { Kind = k; Length = len; Precision = prec; Scale = scale; }

        public static readonly SqlType Int = new SqlType(TypeKind.Int), BigInt = new SqlType(TypeKind.BigInt), SmallInt = new SqlType(TypeKind.SmallInt),
            TinyInt = new SqlType(TypeKind.TinyInt), Bit = new SqlType(TypeKind.Bit), DateTime = new SqlType(TypeKind.DateTime),
            Float = new SqlType(TypeKind.Float), Money = new SqlType(TypeKind.Money), NullType = new SqlType(TypeKind.Null),
            NVarCharMax = new SqlType(TypeKind.NVarChar, -1), VarCharMax = new SqlType(TypeKind.VarChar, -1), VarBinaryMax = new SqlType(TypeKind.VarBinary, -1);

        /// <summary>
        /// Out-of-range precision and scale are clamped here, and the scale may end up above the
        /// precision, whereas SQL Server rejects such a declaration with an error.
        /// </summary>
        public static SqlType Dec(int p, int s) => new SqlType(TypeKind.Decimal, 0, (byte)Math.Min(38, Math.Max(1, p)), (byte)Math.Min(38, Math.Max(0, s)));

        public bool IsString => Kind >= TypeKind.Char && Kind <= TypeKind.NText;
        public bool IsUnicode => Kind == TypeKind.NChar || Kind == TypeKind.NVarChar || Kind == TypeKind.NText;
        public bool IsBinary => Kind >= TypeKind.Binary && Kind <= TypeKind.Image;
        public bool IsInteger => Kind >= TypeKind.Bit && Kind <= TypeKind.BigInt;
        public bool IsExact => Kind >= TypeKind.Bit && Kind <= TypeKind.SmallMoney;
        public bool IsNumeric => Kind >= TypeKind.Bit && Kind <= TypeKind.Real;
        public bool IsDate => Kind == TypeKind.DateTime || Kind == TypeKind.SmallDateTime || Kind == TypeKind.Date;

        /// <summary>SQL Server's data type precedence (higher wins in an expression).</summary>
        public int Precedence => Kind switch
        {
            TypeKind.DateTime or TypeKind.SmallDateTime or TypeKind.Date => 20, TypeKind.Float => 19, TypeKind.Real => 18,
            TypeKind.Decimal => 17, TypeKind.Money => 16, TypeKind.SmallMoney => 15, TypeKind.BigInt => 14, TypeKind.Int => 13,
            TypeKind.SmallInt => 12, TypeKind.TinyInt => 11, TypeKind.Bit => 10, TypeKind.NText => 9, TypeKind.Text => 8,
            TypeKind.Image => 7, TypeKind.UniqueIdentifier => 6, TypeKind.NVarChar => 5, TypeKind.NChar => 4, TypeKind.VarChar => 3,
            TypeKind.Char => 2, TypeKind.VarBinary => 1, TypeKind.Binary => 0, _ => -1
        };

        /// <summary>Precision/scale a type has when it takes part in decimal arithmetic.</summary>
        public (int p, int s) DecimalShape => Kind switch
        {
            TypeKind.Decimal => (Precision, Scale), TypeKind.Money => (19, 4), TypeKind.SmallMoney => (10, 4), TypeKind.BigInt => (19, 0),
            TypeKind.Int => (10, 0), TypeKind.SmallInt => (5, 0), TypeKind.TinyInt => (3, 0), TypeKind.Bit => (1, 0), _ => (18, 0)
        };

        /// <summary>Parses a T-SQL type name: "char(15)", "numeric(19,5)", "nvarchar(max)", "int" …</summary>
        public static SqlType Parse(string name, int a = 0, int b = 0, bool hasArgs = false, bool max = false)
        {
            string n = name.Trim().ToLowerInvariant();
            if (n.StartsWith("[")) n = n.Trim('[', ']');
            int len = max ? -1 : (hasArgs ? a : 1);
            switch (n)
            {
                case "bit": return Bit;
                case "tinyint": return TinyInt;
                case "smallint": return SmallInt;
                case "int": case "integer": return Int;
                case "bigint": return BigInt;
                case "decimal": case "numeric": case "dec": return Dec(hasArgs ? a : 18, hasArgs ? b : 0);
                case "money": return Money;
                case "smallmoney": return new SqlType(TypeKind.SmallMoney);
                case "float": case "double": return Float;
                case "real": return new SqlType(TypeKind.Real);
                // datetime2 and datetimeoffset collapse to datetime here, so datetime2's finer
                // precision is cut to datetime's 1/300 s and datetimeoffset's offset is dropped,
                // unlike SQL Server, which keeps both.
                case "datetime": case "datetime2": case "datetimeoffset": return DateTime;
                case "smalldatetime": return new SqlType(TypeKind.SmallDateTime);
                case "date": return new SqlType(TypeKind.Date);
                case "char": case "character": return new SqlType(TypeKind.Char, len);
                // Without a length, varchar, nvarchar and varbinary get 30 and char, nchar and
                // binary get 1 in every context, whereas SQL Server gives all of them 1 in a
                // declaration and 30 in CAST or CONVERT.
                case "varchar": case "sysname": return n == "sysname" ? new SqlType(TypeKind.NVarChar, 128) : new SqlType(TypeKind.VarChar, hasArgs || max ? len : 30);
                case "nchar": return new SqlType(TypeKind.NChar, len);
                case "nvarchar": return new SqlType(TypeKind.NVarChar, hasArgs || max ? len : 30);
                case "text": return new SqlType(TypeKind.Text, -1);
                case "ntext": return new SqlType(TypeKind.NText, -1);
                case "binary": return new SqlType(TypeKind.Binary, len);
                case "varbinary": return new SqlType(TypeKind.VarBinary, hasArgs || max ? len : 30);
                case "image": return new SqlType(TypeKind.Image, -1);
                case "timestamp": case "rowversion": return new SqlType(TypeKind.Binary, 8);
                case "uniqueidentifier": return new SqlType(TypeKind.UniqueIdentifier);
                // xml becomes nvarchar(max) here, with no check that the text is well-formed XML,
                // unlike SQL Server's own xml type.
                case "xml": return NVarCharMax;
            }
            // An unknown type name gives null here, whereas SQL Server raises an error that it
            // cannot find the data type.
            return null;
        }

        public override string ToString() => Kind switch
        {
            TypeKind.Decimal => $"numeric({Precision},{Scale})",
            TypeKind.Char or TypeKind.VarChar or TypeKind.NChar or TypeKind.NVarChar or TypeKind.Binary or TypeKind.VarBinary
                => $"{Kind.ToString().ToLowerInvariant()}({(Length < 0 ? "max" : Length.ToString())})",
            _ => Kind.ToString().ToLowerInvariant()
        };

        /// <summary>The type as stored in the catalog and in SQLite's declared column type (keeps the affinity right).</summary>
        public string SqliteDecl => Kind switch
        {
            TypeKind.Bit or TypeKind.TinyInt or TypeKind.SmallInt or TypeKind.Int or TypeKind.BigInt => ToString().ToUpperInvariant(),
            TypeKind.Decimal or TypeKind.Money or TypeKind.SmallMoney or TypeKind.Float or TypeKind.Real => "REAL",
            TypeKind.DateTime or TypeKind.SmallDateTime or TypeKind.Date or TypeKind.UniqueIdentifier => "TEXT",
            _ when IsString => "TEXT",
            _ => "BLOB"
        };

        // ---- values: SQLite storage <-> .NET value of this type ----

        public const string DateFormat = "yyyy-MM-dd HH:mm:ss.fff";

        public static string DateText(DateTime d) => RoundDateTime(d).ToString(DateFormat, CultureInfo.InvariantCulture);

        /// <summary>SQL Server datetime keeps 1/300 s.</summary>
        public static DateTime RoundDateTime(DateTime d)
        {
            long ticksOfDay = d.TimeOfDay.Ticks;
            long t300 = (long)Math.Round(ticksOfDay * 300.0 / TimeSpan.TicksPerSecond, MidpointRounding.AwayFromZero);
            return d.Date.AddTicks((long)Math.Round(t300 * TimeSpan.TicksPerSecond / 300.0 / 10000.0) * 10000);
        }

        static readonly string[] DateFormats = { DateFormat, "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd HH:mm", "yyyy-MM-dd", "yyyyMMdd", "yyyy-MM-ddTHH:mm:ss",
            "yyyy-MM-ddTHH:mm:ss.fff", "yyyyMMdd HH:mm:ss", "yyyy-MM-dd HH:mm:ss.fffffff", "yyyy-MM-ddTHH:mm:ss.fffffff", "MM/dd/yyyy", "M/d/yyyy",
            "MM/dd/yyyy HH:mm:ss", "M/d/yyyy h:mm:ss tt", "M/d/yyyy H:mm:ss", "yyyy-MM-dd HH:mm:ss.ff", "yyyy-MM-dd HH:mm:ss.f" };

        public static bool TryParseDate(string s, out DateTime d)
        {
            s = s.Trim();
            return System.DateTime.TryParseExact(s, DateFormats, CultureInfo.InvariantCulture, DateTimeStyles.AllowWhiteSpaces, out d)
                || System.DateTime.TryParse(s, CultureInfo.InvariantCulture, DateTimeStyles.AllowWhiteSpaces, out d);
        }

        /// <summary>Turns a SQLite value into the .NET value this type sends (null for NULL). Throws SqlError on conversion failure.</summary>
        public object FromStorage(object v)
        {
            if (v == null || v is DBNull) return null;
            try
            {
                switch (Kind)
                {
                    case TypeKind.Null: return null;
                    case TypeKind.Bit: return ToDecimal(v) != 0m;
                    // A string is parsed as decimal and truncated, so '1.5' gives 1 for tinyint,
                    // smallint, int and bigint, whereas SQL Server fails to convert a varchar such
                    // as '1.5' to an integer type.
                    case TypeKind.TinyInt: return checked((byte)ToLongRound(v));
                    case TypeKind.SmallInt: return checked((short)ToLongRound(v));
                    case TypeKind.Int: return checked((int)ToLongRound(v));
                    case TypeKind.BigInt: return ToLongRound(v);
                    case TypeKind.Decimal: return Math.Round(ToDecimal(v), Scale, MidpointRounding.AwayFromZero);
                    case TypeKind.Money: case TypeKind.SmallMoney: return Math.Round(ToDecimal(v), 4, MidpointRounding.AwayFromZero);
                    case TypeKind.Float: case TypeKind.Real: return v is string fs ? double.Parse(fs, CultureInfo.InvariantCulture) : Convert.ToDouble(v, CultureInfo.InvariantCulture);
                    case TypeKind.DateTime: case TypeKind.SmallDateTime: case TypeKind.Date:
                        if (v is string ds) { if (TryParseDate(ds, out var d)) return d; throw new SqlError(241, "Conversion failed when converting date and/or time from character string."); }
                        if (v is double dd) return new DateTime(1900, 1, 1).AddDays(dd);
                        if (v is long dl) return new DateTime(1900, 1, 1).AddDays(dl);
                        return Convert.ToDateTime(v, CultureInfo.InvariantCulture);
                    case TypeKind.UniqueIdentifier: return v is byte[] gb ? new Guid(gb) : Guid.Parse(v.ToString());
                }
                if (IsString)
                {
                    string s = v switch { byte[] b => Encoding.UTF8.GetString(b), double d => d.ToString("0.###############", CultureInfo.InvariantCulture), _ => Convert.ToString(v, CultureInfo.InvariantCulture) };
                    if ((Kind == TypeKind.Char || Kind == TypeKind.NChar) && Length > 0 && s.Length < Length) s = s.PadRight(Length);
                    if (Length > 0 && s.Length > Length) s = s.Substring(0, Length);
                    return s;
                }
                if (IsBinary)
                {
                    byte[] b = v is byte[] bb ? bb : v is string str ? Encoding.UTF8.GetBytes(str) : BitConverter.GetBytes(Convert.ToInt64(v));
                    if (Kind == TypeKind.Binary && Length > 0 && b.Length != Length) Array.Resize(ref b, Length);
                    return b;
                }
            }
            catch (SqlError) { throw; }
            catch (OverflowException) { throw new SqlError(8115, $"Arithmetic overflow error converting expression to data type {this}."); }
            catch (FormatException) { throw new SqlError(245, $"Conversion failed when converting the value '{v}' to data type {this}."); }
            return v;
        }

        static long ToLongRound(object v) => v switch
        {
            long l => l, double d => (long)Math.Truncate(d), string s => (long)Math.Truncate(decimal.Parse(s.Trim(), NumberStyles.Float, CultureInfo.InvariantCulture)),
            byte[] b => b.Length == 0 ? 0 : (long)b[^1], _ => Convert.ToInt64(v, CultureInfo.InvariantCulture)
        };

        static decimal ToDecimal(object v) => v switch
        {
            long l => l, double d => (decimal)d, string s => decimal.Parse(s.Trim(), NumberStyles.Float, CultureInfo.InvariantCulture), _ => Convert.ToDecimal(v, CultureInfo.InvariantCulture)
        };

        /// <summary>Turns a .NET value (parameter/variable) into what is stored in / bound to SQLite for this type.</summary>
        public object ToStorage(object v)
        {
            if (v == null || v is DBNull) return DBNull.Value;
            if (IsDate)
            {
                // Every date kind is rounded and stored with its time of day, so date keeps a time
                // and smalldatetime keeps its seconds, whereas SQL Server drops the time from date
                // and rounds smalldatetime to the minute.
                if (v is DateTime dt) return DateText(dt);
                if (v is string s) { if (TryParseDate(s, out var d)) return DateText(d); throw new SqlError(241, "Conversion failed when converting date and/or time from character string."); }
                return v;
            }
            if (Kind == TypeKind.UniqueIdentifier) return v.ToString();
            if (IsString) return v is DateTime d2 ? d2.ToString("MMM d yyyy h:mmtt", CultureInfo.InvariantCulture) : v is bool bo ? (bo ? "1" : "0") : Convert.ToString(v, CultureInfo.InvariantCulture);
            if (IsBinary) return v;
            switch (v)
            {
                case bool b: return b ? 1L : 0L;
                case decimal m: return IsInteger ? (object)(long)Math.Truncate(m) : (double)m;
                case byte or short or int or long or sbyte or ushort or uint: return Convert.ToInt64(v);
                case float or double: return IsInteger ? (object)(long)Math.Truncate(Convert.ToDouble(v)) : Convert.ToDouble(v);
                case DateTime dt: return (dt - new DateTime(1900, 1, 1)).TotalDays;
                case Guid g: return g.ToString();
                case string s:
                    s = s.Trim();
                    if (IsInteger) { if (long.TryParse(s, NumberStyles.Integer, CultureInfo.InvariantCulture, out var l)) return l; throw new SqlError(245, $"Conversion failed when converting the varchar value '{s}' to data type {this}."); }
                    if (double.TryParse(s, NumberStyles.Float, CultureInfo.InvariantCulture, out var dd)) return dd;
                    throw new SqlError(8114, $"Error converting data type varchar to {this}.");
            }
            return v;
        }
    }
}
