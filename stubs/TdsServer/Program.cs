// Stand-in for SQL Server, not SQL Server: it listens on 127.0.0.1 at the port its arguments give
// and speaks just enough TDS 7.4 (no encryption) for System.Data.SqlClient to open a connection and
// run a stored procedure with table-valued parameters. It knows the procedures and table types of
// the T-SQL schema file it is given; a call to a known procedure whose table-valued parameter has
// the type's column count is answered done and its rows are written to standard output, one line a
// row: "procedure type: value|value|...". Anything else gets an error as SQL Server would word it.
// Usage: TdsServer PORT SCHEMA.sql
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Text.RegularExpressions;

// Each accepted connection gets its own Session on a thread-pool task, and all sessions share the
// one Schema read at start. A Session loops, reading one whole TDS message and answering by packet
// type, until the client disconnects and the failed read ends the task quietly.
var schema = Schema.Read(File.ReadAllText(args[1]));
var listener = new TcpListener(IPAddress.Loopback, int.Parse(args[0]));
listener.Start();
Console.WriteLine($"listening on 127.0.0.1:{args[0]}");
while (true)
{
    var client = listener.AcceptTcpClient();
    _ = Task.Run(() =>
    {
        try { new Session(client.GetStream(), schema).Run(); }
        catch (Exception ex) when (ex is IOException or EndOfStreamException) { }
        finally { client.Close(); }
    });
}

/// <summary>The table types (with their column counts) and procedures (with their parameters' types) of a schema.</summary>
class Schema
{
    public Dictionary<string, int> Types = new(StringComparer.OrdinalIgnoreCase);
    public Dictionary<string, Dictionary<string, string>> Procedures = new(StringComparer.OrdinalIgnoreCase);

    public static string Name(string name) => name.Replace("[", "").Replace("]", "");

    public static Schema Read(string sql)
    {
        var schema = new Schema();
        foreach (Match m in Regex.Matches(sql, @"CREATE\s+TYPE\s+([\w.\[\]-]+)\s+AS\s+TABLE\s*\((.*?)\)\s*;", RegexOptions.IgnoreCase | RegexOptions.Singleline))
        {
            int depth = 0, columns = 1;
            foreach (char c in m.Groups[2].Value)
            {
                if (c == '(') depth++;
                else if (c == ')') depth--;
                else if (c == ',' && depth == 0) columns++;
            }
            schema.Types[Name(m.Groups[1].Value)] = columns;
        }
        foreach (Match m in Regex.Matches(sql, @"CREATE\s+PROC(?:EDURE)?\s+([\w.\[\]-]+)\s*\(?((?:\s*@\w+\s+[\w.\[\]-]+(?:\s+READONLY)?\s*,?)*)", RegexOptions.IgnoreCase))
        {
            var parameters = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
            foreach (Match p in Regex.Matches(m.Groups[2].Value, @"@(\w+)\s+([\w.\[\]-]+)"))
                parameters["@" + p.Groups[1].Value] = Name(p.Groups[2].Value);
            schema.Procedures[Name(m.Groups[1].Value)] = parameters;
        }
        return schema;
    }
}

class Session(Stream stream, Schema schema)
{
    const byte PreLogin = 0x12, Login7 = 0x10, Rpc = 0x03, Reply = 0x04;

    public void Run()
    {
        while (true)
        {
            var (type, message) = ReadMessage();
            if (type == PreLogin) Send(PreLoginReply());
            else if (type == Login7) Send(LoginReply());
            else if (type == Rpc) Send(Call(new Reader(message)));
            else Send(Error(0, 1, $"This stand-in runs stored procedures only (TDS packet type {type})."));
        }
    }

    (byte, byte[]) ReadMessage()
    {
        var message = new MemoryStream();
        byte type, status;
        do
        {
            var header = ReadExactly(8);
            type = header[0];
            status = header[1];
            int length = header[2] << 8 | header[3];
            message.Write(ReadExactly(length - 8));
        } while ((status & 0x01) == 0);
        return (type, message.ToArray());
    }

    byte[] ReadExactly(int count)
    {
        var buffer = new byte[count];
        stream.ReadExactly(buffer);
        return buffer;
    }

    void Send(byte[] payload)
    {
        const int room = 4096 - 8;
        for (int offset = 0, packet = 1; offset < payload.Length || offset == 0; offset += room, packet++)
        {
            int length = Math.Min(room, payload.Length - offset);
            bool last = offset + length >= payload.Length;
            stream.Write(new byte[] { Reply, (byte)(last ? 1 : 0), (byte)((length + 8) >> 8), (byte)(length + 8), 0, 0, (byte)packet, 0 });
            stream.Write(payload, offset, length);
            if (last) break;
        }
        stream.Flush();
    }

    static byte[] PreLoginReply()
    {
        // Options: VERSION, ENCRYPTION (not supported), INSTOPT, THREADID, MARS; then their data.
        byte[][] data = { new byte[] { 16, 0, 0, 0, 0, 0 }, new byte[] { 2 }, new byte[] { 0 }, Array.Empty<byte>(), new byte[] { 0 } };
        var reply = new List<byte>();
        int offset = data.Length * 5 + 1;
        for (int i = 0; i < data.Length; i++)
        {
            reply.AddRange(new[] { (byte)i, (byte)(offset >> 8), (byte)offset, (byte)(data[i].Length >> 8), (byte)data[i].Length });
            offset += data[i].Length;
        }
        reply.Add(0xFF);
        foreach (var d in data) reply.AddRange(d);
        return reply.ToArray();
    }

    static byte[] LoginReply()
    {
        var w = new Writer();
        w.EnvChange(1, "master");
        w.EnvChange(2, "us_english");
        // The packet size is always reported as 4096, whatever the client asked for, whereas SQL
        // Server honours the requested size within its limits.
        w.EnvChange(4, "4096", "4096");
        var collation = new Writer();
        collation.Bytes(0xE3);
        collation.UShort(8);
        collation.Bytes(7, 5, 0x09, 0x04, 0xD0, 0x00, 0x34, 0);
        w.Bytes(collation.ToArray());
        var ack = new Writer();
        ack.Bytes(1, 0x74, 0x00, 0x00, 0x04);
        ack.BVarChar("TdsServer stand-in");
        ack.Bytes(16, 0, 0, 0);
        w.Bytes(0xAD);
        w.UShort(ack.Length);
        w.Bytes(ack.ToArray());
        w.Done(0xFD, 0);
        return w.ToArray();
    }

    byte[] Call(Reader r)
    {
        r.Skip((int)r.UInt() - 4);                   // ALL_HEADERS, its length included
        int nameLength = r.UShort();
        string procedure = nameLength == 0xFFFF ? "#" + r.UShort() : Schema.Name(r.Chars(nameLength));
        r.UShort();                                  // option flags
        if (!schema.Procedures.TryGetValue(procedure, out var declared))
            return Error(2812, 62, $"Could not find stored procedure '{procedure}'.");
        var lines = new List<string>();
        while (!r.End)
        {
            string parameter = r.BVarChar();
            r.Byte();                                // status
            byte type = r.Byte();
            if (type != 0xF3)
            {
                // Parameters that are not table-valued are read past and dropped, with no check
                // against the procedure's declared parameters.
                var info = TypeInfo.Read(type, r);
                info.Value(r);
                continue;
            }
            r.BVarChar();                            // database
            string typeName = r.BVarChar() + "." + r.BVarChar();
            int count = r.UShort();
            var columns = new List<TypeInfo>();
            for (int i = 0; count != 0xFFFF && i < count; i++)
            {
                r.UInt();                            // user type
                r.UShort();                          // flags
                columns.Add(TypeInfo.Read(r.Byte(), r));
                r.BVarChar();                        // column name, always empty
            }
            for (byte token = r.Byte(); token != 0; token = r.Byte())
                r.Skip(token == 0x10 ? r.UShort() * 2 : r.UShort() * 3);
            var rows = new List<string>();
            while (r.Byte() == 0x01)
                rows.Add(string.Join("|", columns.Select(c => c.Value(r))));
            if (!schema.Types.TryGetValue(typeName, out int required))
                return Error(2715, 3, $"Column, parameter, or variable {parameter}: Cannot find data type {typeName}.");
            // A parameter name the procedure does not declare passes unchecked here, whereas SQL
            // Server rejects the call.
            if (declared.TryGetValue(parameter, out var declaredType) && !declaredType.Equals(typeName, StringComparison.OrdinalIgnoreCase))
                return Error(206, 2, $"Operand type clash: {typeName} is incompatible with {declaredType}");
            // Only the column count is compared: column types and values are not checked against
            // the table type as SQL Server would check them.
            if (columns.Count != required)
                return Error(213, 1, $"Trying to pass a table-valued parameter with {columns.Count} column(s) where the corresponding user-defined table type requires {required} column(s).");
            lines.AddRange(rows.Select(row => $"{procedure} {typeName}: {row}"));
        }
        lock (Console.Out)
        {
            foreach (var line in lines) Console.WriteLine(line);
        }
        // No procedure body is run, so every accepted call returns status 0 and no result sets.
        var w = new Writer();
        w.Bytes(0x79);
        w.UInt(0);                                   // return status
        w.Done(0xFE, 0);
        return w.ToArray();
    }

    static byte[] Error(int number, byte state, string message)
    {
        var e = new Writer();
        e.UInt((uint)number);
        e.Bytes(state, 16);
        e.UShort(message.Length);
        e.Bytes(Encoding.Unicode.GetBytes(message));
        e.BVarChar("TdsServer");
        e.BVarChar("");
        e.UInt(1);
        var w = new Writer();
        w.Bytes(0xAA);
        w.UShort(e.Length);
        w.Bytes(e.ToArray());
        w.Done(0xFE, 0x0002);
        return w.ToArray();
    }
}

/// <summary>The TYPE_INFO of a parameter or column, and how to read a value of it.</summary>
class TypeInfo
{
    byte type;
    int length;     // fixed length, or -1 (byte length prefix), -2 (ushort prefix), -3 (PLP)
    int scale;      // of time, datetime2 and datetimeoffset

    public static TypeInfo Read(byte type, Reader r)
    {
        var info = new TypeInfo { type = type };
        switch (type)
        {
            case 0x30: case 0x32: info.length = 1; break;
            case 0x34: info.length = 2; break;
            case 0x38: case 0x3A: case 0x3B: case 0x7A: info.length = 4; break;
            case 0x3C: case 0x3D: case 0x3E: case 0x7F: info.length = 8; break;
            case 0x26: case 0x68: case 0x6D: case 0x6E: case 0x6F: case 0x24: r.Byte(); info.length = -1; break;
            case 0x6A: case 0x6C: r.Skip(3); info.length = -1; break;
            case 0x28: info.length = -1; break;
            case 0x29: case 0x2A: case 0x2B: info.scale = r.Byte(); info.length = -1; break;
            case 0xA7: case 0xAF: case 0xE7: case 0xEF: info.length = r.UShort() == 0xFFFF ? -3 : -2; r.Skip(5); break;
            case 0xA5: case 0xAD: info.length = r.UShort() == 0xFFFF ? -3 : -2; break;
            // A type not listed here throws, and that ends the whole connection instead of sending
            // an error reply.
            default: throw new NotSupportedException($"TDS type 0x{type:X2}");
        }
        return info;
    }

    public string Value(Reader r)
    {
        byte[] bytes;
        if (length >= 0) bytes = r.Take(length);
        else if (length == -1) bytes = r.Take(r.Byte()) is var b && b.Length == 0 ? null : b;
        else if (length == -2) bytes = r.UShort() is var n && n == 0xFFFF ? null : r.Take(n);
        else
        {
            ulong total = r.ULong();
            if (total == ulong.MaxValue) bytes = null;
            else
            {
                var plp = new MemoryStream();
                for (uint chunk = r.UInt(); chunk != 0; chunk = r.UInt()) plp.Write(r.Take((int)chunk));
                bytes = plp.ToArray();
            }
        }
        if (bytes == null) return "NULL";
        switch (type)
        {
            case 0x32: case 0x68: return (bytes[0] != 0).ToString();
            case 0xE7: case 0xEF: return Encoding.Unicode.GetString(bytes);
            case 0xA7: case 0xAF: return Encoding.Latin1.GetString(bytes);
            case 0x6F: case 0x3D when bytes.Length == 8:
                return new DateTime(1900, 1, 1).AddDays(BitConverter.ToInt32(bytes, 0)).AddTicks(BitConverter.ToUInt32(bytes, 4) * 100000L / 3).ToString("yyyy-MM-dd HH:mm:ss");
            case 0x28: return Date(bytes, 0).ToString("yyyy-MM-dd");
            case 0x2A:
                long time = 0;
                for (int i = bytes.Length - 4; i >= 0; i--) time = time << 8 | bytes[i];
                return Date(bytes, bytes.Length - 3).AddTicks(time * (long)Math.Pow(10, 7 - scale)).ToString("yyyy-MM-dd HH:mm:ss");
            case 0x26: case 0x30: case 0x34: case 0x38: case 0x7F:
                long value = 0;
                for (int i = bytes.Length - 1; i >= 0; i--) value = value << 8 | bytes[i];
                return value.ToString();
            default: return Convert.ToHexString(bytes);
        }
    }

    static DateTime Date(byte[] bytes, int at) => new DateTime(1, 1, 1).AddDays(bytes[at] | bytes[at + 1] << 8 | bytes[at + 2] << 16);
}

class Reader(byte[] data)
{
    int position;
    public bool End => position >= data.Length;
    public byte Byte() => data[position++];
    public void Skip(int count) => position += count;
    public byte[] Take(int count) { var b = data[position..(position + count)]; position += count; return b; }
    public int UShort() => Byte() | Byte() << 8;
    public uint UInt() => BitConverter.ToUInt32(Take(4));
    public ulong ULong() => BitConverter.ToUInt64(Take(8));
    public string Chars(int count) => Encoding.Unicode.GetString(Take(count * 2));
    public string BVarChar() => Chars(Byte());
}

class Writer
{
    readonly MemoryStream buffer = new();
    public int Length => (int)buffer.Length;
    public byte[] ToArray() => buffer.ToArray();
    public void Bytes(params byte[] bytes) => buffer.Write(bytes);
    public void UShort(int value) => Bytes((byte)value, (byte)(value >> 8));
    public void UInt(uint value) => Bytes(BitConverter.GetBytes(value));
    public void BVarChar(string text) { Bytes((byte)text.Length); Bytes(Encoding.Unicode.GetBytes(text)); }

    public void EnvChange(byte kind, string value, string old = "")
    {
        var change = new Writer();
        change.Bytes(kind);
        change.BVarChar(value);
        change.BVarChar(old);
        Bytes(0xE3);
        UShort(change.Length);
        Bytes(change.ToArray());
    }

    public void Done(byte token, int status)
    {
        Bytes(token);
        UShort(status);
        UShort(0);
        Bytes(new byte[8]);
    }
}
