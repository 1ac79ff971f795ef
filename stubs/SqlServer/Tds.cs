using System.Buffers.Binary;
using System.Net.Sockets;
using System.Text;

namespace SqlServer;

/// <summary>Reads the client's TDS messages and writes the server's token stream (MS-TDS).</summary>
sealed class Tds(NetworkStream stream)
{
    public const byte SqlBatch = 0x01, Rpc = 0x03, Reply = 0x04, Attention = 0x06, TransactionManager = 0x0E, Login7 = 0x10, PreLogin = 0x12;
    const int PacketSize = 4096;
    readonly MemoryStream tokens = new();
    byte packetId;

    /// <summary>The next whole message (all its packets): its type and payload; null when the client has gone.</summary>
    public (byte Type, byte[] Data)? Read()
    {
        var data = new MemoryStream();
        var header = new byte[8];
        while (true)
        {
            if (!Fill(header)) return null;
            var body = new byte[BinaryPrimitives.ReadUInt16BigEndian(header.AsSpan(2)) - 8];
            if (!Fill(body)) return null;
            data.Write(body);
            if ((header[1] & 1) != 0) return (header[0], data.ToArray());
        }
    }

    bool Fill(byte[] buffer)
    {
        for (int read = 0, n; read < buffer.Length; read += n)
            if ((n = stream.Read(buffer, read, buffer.Length - read)) == 0) return false;
        return true;
    }

    /// <summary>Sends the tokens written so far as one reply message.</summary>
    public void Send()
    {
        var data = tokens.ToArray();
        tokens.SetLength(0);
        var offset = 0;
        do
        {
            var size = Math.Min(PacketSize - 8, data.Length - offset);
            var packet = new byte[size + 8];
            packet[0] = Reply;
            packet[1] = (byte)(offset + size == data.Length ? 1 : 0);
            BinaryPrimitives.WriteUInt16BigEndian(packet.AsSpan(2), (ushort)packet.Length);
            packet[6] = ++packetId;
            Array.Copy(data, offset, packet, 8, size);
            stream.Write(packet);
            offset += size;
        } while (offset < data.Length);
    }

    public void Byte(int b) => tokens.WriteByte((byte)b);
    public void UShort(int v) { Byte(v); Byte(v >> 8); }
    public void Int(int v) { UShort(v); UShort(v >> 16); }
    public void Long(long v) { Int((int)v); Int((int)(v >> 32)); }
    public void Bytes(byte[] b) => tokens.Write(b);
    /// <summary>B_VARCHAR: a length in characters in one byte, then UCS-2.</summary>
    public void BVarChar(string s) { Byte(s.Length); Bytes(Encoding.Unicode.GetBytes(s)); }
    /// <summary>US_VARCHAR: a length in characters in two bytes, then UCS-2.</summary>
    public void UsVarChar(string s) { UShort(s.Length); Bytes(Encoding.Unicode.GetBytes(s)); }

    /// <summary>The PRELOGIN answer: version 16.0, encryption not supported, no MARS.</summary>
    public void PreLoginReply()
    {
        byte[] reply = [0, 0, 21, 0, 6, 1, 0, 27, 0, 1, 2, 0, 28, 0, 1, 4, 0, 29, 0, 1, 0xFF,
                        16, 0, 0x07, 0xD0, 0, 0, 2, 0, 0];
        Bytes(reply);
        Send();
    }

    public void EnvChange(int type, string newValue, string oldValue)
    {
        Byte(0xE3);
        UShort(3 + 2 * (newValue.Length + oldValue.Length));
        Byte(type);
        BVarChar(newValue);
        BVarChar(oldValue);
    }

    /// <summary>A transaction's ENVCHANGE (8 begin, 9 commit, 10 rollback): B_VARBYTE values.</summary>
    public void EnvChange(int type, byte[] newValue, byte[] oldValue)
    {
        Byte(0xE3);
        UShort(3 + newValue.Length + oldValue.Length);
        Byte(type);
        Byte(newValue.Length);
        Bytes(newValue);
        Byte(oldValue.Length);
        Bytes(oldValue);
    }

    /// <summary>The collation of the server's text: Japanese, case-insensitive (LCID 0x411, IgnoreCase).</summary>
    public static readonly byte[] Collation = [0x11, 0x04, 0x10, 0x00, 0x00];

    public void CollationChange()
    {
        Byte(0xE3);
        UShort(3 + Collation.Length);
        Byte(7);
        Byte(Collation.Length);
        Bytes(Collation);
        Byte(0);
    }

    public void LoginAck()
    {
        const string name = "Microsoft SQL Server";
        Byte(0xAD);
        UShort(1 + 4 + 1 + 2 * name.Length + 4);
        Byte(1);
        Bytes([0x74, 0x00, 0x00, 0x04]);
        BVarChar(name);
        Bytes([16, 0, 0x07, 0xD0]);
    }

    public void Error(int number, int severity, string message, int state = 1)
    {
        Byte(0xAA);
        UShort(4 + 1 + 1 + 2 + 2 * message.Length + 1 + 1 + 4);
        Int(number);
        Byte(state);
        Byte(severity);
        UsVarChar(message);
        BVarChar("");
        BVarChar("");
        Int(1);
    }

    public const int More = 0x01, Failed = 0x02, Count = 0x10, Attended = 0x20;

    /// <summary>DONE (0xFD), DONEPROC (0xFE) or DONEINPROC (0xFF).</summary>
    public void Done(int status, long rows = 0, int token = 0xFD)
    {
        Byte(token);
        UShort(status);
        UShort(0);
        Long(rows);
    }

    public void ReturnStatus(int value) { Byte(0x79); Int(value); }

    /// <summary>COLMETADATA and ROW tokens for one result set.</summary>
    public void Rows(string[] names, SqlType[] types, List<object[]> rows)
    {
        Byte(0x81);
        UShort(names.Length);
        for (var i = 0; i < names.Length; i++)
        {
            Int(0);
            UShort(1);
            switch (types[i])
            {
                case SqlType.Int: Byte(0x26); Byte(4); break;
                default: Byte(0xE7); UShort(8000); Bytes(Collation); break;
            }
            BVarChar(names[i]);
        }
        foreach (var row in rows)
        {
            Byte(0xD1);
            for (var i = 0; i < row.Length; i++)
            {
                var value = row[i] is DBNull ? null : row[i];
                switch (types[i])
                {
                    case SqlType.Int when value == null: Byte(0); break;
                    case SqlType.Int: Byte(4); Int(Number(value)); break;
                    default:
                        var bytes = value == null ? null : Encoding.Unicode.GetBytes(Convert.ToString(value, System.Globalization.CultureInfo.InvariantCulture));
                        UShort(bytes == null ? 0xFFFF : bytes.Length);
                        if (bytes != null) Bytes(bytes);
                        break;
                }
            }
        }
    }

    /// <summary>
    /// A value of an int column as SQL Server holds it: SQLite keeps text that is not a number as
    /// text, where SQL Server converts it ('' becomes 0).
    /// </summary>
    static int Number(object value) => value switch
    {
        string s => int.TryParse(s.Trim(), out var i) ? i : 0,
        _ => (int)Convert.ToInt64(value),
    };
}

enum SqlType { Int, NVarChar }

/// <summary>Reads the parts of a client message: LOGIN7 fields and RPC parameters.</summary>
sealed class Reader(byte[] data, int position = 0)
{
    public int Position = position;
    public bool AtEnd => Position >= data.Length;
    public byte Byte() => data[Position++];
    public ushort UShort() { var v = BinaryPrimitives.ReadUInt16LittleEndian(data.AsSpan(Position)); Position += 2; return v; }
    public int Int() { var v = BinaryPrimitives.ReadInt32LittleEndian(data.AsSpan(Position)); Position += 4; return v; }
    public long Long() { var v = BinaryPrimitives.ReadInt64LittleEndian(data.AsSpan(Position)); Position += 8; return v; }
    public byte[] Bytes(int n) { var b = data.AsSpan(Position, n).ToArray(); Position += n; return b; }
    public string Unicode(int chars) => Encoding.Unicode.GetString(Bytes(2 * chars));

    /// <summary>Skips ALL_HEADERS, which start SQL batch and RPC messages.</summary>
    public void SkipHeaders() => Position += BinaryPrimitives.ReadInt32LittleEndian(data.AsSpan(Position));

    /// <summary>
    /// One RPC parameter: its name and its value as SQLite takes it (null for NULL). The programs
    /// bind Integer (INTN) and String (NVARCHAR) values.
    /// </summary>
    public (string Name, object Value) Parameter()
    {
        var name = Unicode(Byte());
        Byte(); // status flags
        switch (Byte())
        {
            case 0x26:
                Byte();
                return (name, Byte() == 0 ? null : (long)Int());
            case 0xE7:
                var max = UShort();
                Bytes(5); // collation
                var bytes = max == 0xFFFF ? Plp() : Short();
                return (name, bytes == null ? null : Encoding.Unicode.GetString(bytes));
            case var type:
                throw new NotSupportedException($"The parameter {name} has a type (0x{type:X2}) that this server does not take.");
        }
    }

    byte[] Short()
    {
        var length = UShort();
        return length == 0xFFFF ? null : Bytes(length);
    }

    /// <summary>A partially length-prefixed value: a total length, then chunks up to an empty one.</summary>
    byte[] Plp()
    {
        if (Long() == -1) return null;
        var value = new MemoryStream();
        for (int chunk; (chunk = Int()) != 0;) value.Write(Bytes(chunk));
        return value.ToArray();
    }
}
