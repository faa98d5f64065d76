// SQL Server stand-in: the TDS 7.4 protocol side (pre-login, login, SQL batches, RPC, transaction requests).
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Net.Sockets;
using System.Text;
using Mono.Data.Sqlite;

namespace SqlServerStandIn
{
    public class Session : ISink
    {
        readonly NetworkStream net;
        readonly Func<SqliteConnection> open;
        Runner runner;
        int packetSize = 4096;
        MemoryStream outp = new MemoryStream();
        BinaryWriter w;
        bool rpc;
        (byte cmd, long count, bool hasCount)? pending;
        static readonly byte[] Collation = { 0x09, 0x04, 0xD0, 0x00, 0x34 };
        static long tranIds;
        long tranId;

        public Session(TcpClient c, Func<SqliteConnection> open) { net = c.GetStream(); this.open = open; w = new BinaryWriter(outp, Encoding.Unicode); }

        public void Serve()
        {
            try
            {
                while (true)
                {
                    var msg = ReadMessage(out byte type, out byte status);
                    if (msg == null) break;
                    try
                    {
                        switch (type)
                        {
                            case 18: PreLogin(); break;
                            case 16: Login(msg); break;
                            case 1: Batch(msg, status); break;
                            case 3: Rpc(msg, status); break;
                            case 14: TranRequest(msg); break;
                            case 6: WriteDone(0xFD, 0x20, 0, 0); Flush(); break;
                            default: throw new SqlError("Unsupported request type " + type);
                        }
                    }
                    catch (Exception e) when (!(e is IOException))
                    {
                        // a request that can't be read still gets an error the caller sees
                        outp.SetLength(0); pending = null; rpc = false;
                        Error(e); WriteDone(0xFD, 0x02, 0, 0); Flush();
                    }
                }
            }
            catch (IOException) { }
            catch (Exception e) { Console.Error.WriteLine("session: " + e); }
            finally
            {
                try { runner?.Rollback(); runner?.Db.Dispose(); } catch { }
                net.Close();
            }
        }

        byte[] ReadMessage(out byte type, out byte status)
        {
            var ms = new MemoryStream(); type = 0; status = 0;
            var h = new byte[8];
            while (true)
            {
                if (!ReadFull(h, 8)) return null;
                type = h[0]; status |= h[1]; // a reset flag comes in the first packet, the end of the message in the last
                int len = (h[2] << 8) | h[3];
                var body = new byte[len - 8];
                if (!ReadFull(body, body.Length)) return null;
                ms.Write(body, 0, body.Length);
                if ((h[1] & 1) != 0) return ms.ToArray();
            }
        }

        bool ReadFull(byte[] b, int n)
        {
            int o = 0;
            while (o < n) { int r = net.Read(b, o, n - o); if (r <= 0) return false; o += r; }
            return true;
        }

        void Flush()
        {
            var data = outp.ToArray();
            outp.SetLength(0);
            int max = packetSize - 8, off = 0; byte id = 1;
            do
            {
                int n = Math.Min(max, data.Length - off);
                var p = new byte[n + 8];
                p[0] = 4; p[1] = (byte)(off + n >= data.Length ? 1 : 0);
                p[2] = (byte)((n + 8) >> 8); p[3] = (byte)(n + 8); p[6] = id++;
                Buffer.BlockCopy(data, off, p, 8, n);
                net.Write(p, 0, p.Length);
                off += n;
            } while (off < data.Length);
        }

        // ---------- login ----------
        void PreLogin()
        {
            // VERSION, ENCRYPTION (not supported), INSTOPT, THREADID, MARS
            var opts = new List<(byte, byte[])> { (0, new byte[] { 11, 0, 0x0C, 0x38, 0, 0 }), (1, new byte[] { 2 }), (2, new byte[] { 0 }), (3, new byte[4]), (4, new byte[] { 0 }) };
            int off = opts.Count * 5 + 1;
            foreach (var (t, d) in opts) { w.Write(t); w.Write((byte)(off >> 8)); w.Write((byte)off); w.Write((byte)(d.Length >> 8)); w.Write((byte)d.Length); off += d.Length; }
            w.Write((byte)0xFF);
            foreach (var (t, d) in opts) w.Write(d);
            Flush();
        }

        void Login(byte[] m)
        {
            packetSize = Math.Max(512, Math.Min(32767, BitConverter.ToInt32(m, 8)));
            int dbOff = BitConverter.ToUInt16(m, 68), dbLen = BitConverter.ToUInt16(m, 70);
            string db = dbLen > 0 ? Encoding.Unicode.GetString(m, dbOff, dbLen * 2) : "master";
            runner = new Runner(open());
            EnvChange(1, db, "master");
            EnvChange(2, "us_english", "");
            w.Write((byte)0xE3); w.Write((ushort)(3 + Collation.Length)); w.Write((byte)7); w.Write((byte)Collation.Length); w.Write(Collation); w.Write((byte)0);
            var prog = "Microsoft SQL Server";
            w.Write((byte)0xAD); w.Write((ushort)(1 + 4 + 1 + prog.Length * 2 + 4));
            w.Write((byte)1); w.Write(new byte[] { 0x74, 0, 0, 4 }); BVar(prog); w.Write(new byte[] { 11, 0, 0x0C, 0x38 });
            EnvChange(4, packetSize.ToString(CultureInfo.InvariantCulture), packetSize.ToString(CultureInfo.InvariantCulture));
            WriteDone(0xFD, 0, 0, 0);
            Flush();
        }

        void EnvChange(byte type, string nv, string ov)
        {
            w.Write((byte)0xE3); w.Write((ushort)(1 + 1 + nv.Length * 2 + 1 + ov.Length * 2));
            w.Write(type); BVar(nv); BVar(ov);
        }

        void BVar(string s) { w.Write((byte)s.Length); w.Write(Encoding.Unicode.GetBytes(s)); }
        void UsVar(string s) { w.Write((ushort)s.Length); w.Write(Encoding.Unicode.GetBytes(s)); }

        // ---------- requests ----------
        static int SkipHeaders(byte[] m) => m.Length >= 4 ? BitConverter.ToInt32(m, 0) : 0;

        void Reset(byte status)
        {
            if ((status & 0x18) != 0) runner.Rollback();
        }

        void Batch(byte[] m, byte status)
        {
            Reset(status);
            int o = SkipHeaders(m);
            string sql = Encoding.Unicode.GetString(m, o, m.Length - o);
            rpc = false; pending = null;
            try { runner.RunBatch(sql, new Runner.Ctx { Sink = this }); }
            catch (Exception e) { Fail(e); return; }
            Finish(0xFD, 0);
        }

        void Fail(Exception e)
        {
            if (pending != null) { var p = pending.Value; WriteDone(rpc ? (byte)0xFF : (byte)0xFD, (ushort)(0x01 | (p.hasCount ? 0x10 : 0)), p.cmd, p.count); pending = null; }
            Error(e);
            WriteDone(rpc ? (byte)0xFE : (byte)0xFD, 0x02, 0, 0);
            Flush();
        }

        void Finish(byte token, ushort extra)
        {
            if (pending != null) { var p = pending.Value; WriteDone(token, (ushort)(p.hasCount ? 0x10 : 0), p.cmd, p.count); }
            else WriteDone(token, 0, 0, 0);
            pending = null;
            Flush();
        }

        void Error(Exception e)
        {
            Console.Error.WriteLine(e is SqlError ? "error " + (e as SqlError).Number + ": " + e.Message : e.ToString());
            string msg = e.Message; int num = (e as SqlError)?.Number ?? 50000;
            if (msg.Length > 2000) msg = msg.Substring(0, 2000);
            string srv = "sqlstub";
            w.Write((byte)0xAA);
            w.Write((ushort)(4 + 1 + 1 + 2 + msg.Length * 2 + 1 + srv.Length * 2 + 1 + 4));
            w.Write(num); w.Write((byte)1); w.Write((byte)16);
            UsVar(msg); BVar(srv); BVar(""); w.Write(1);
        }

        void WriteDone(byte token, ushort status, ushort cmd, long count)
        {
            w.Write(token); w.Write(status); w.Write(cmd); w.Write(count);
        }

        public void Done(byte curCmd, long count, bool hasCount)
        {
            if (pending != null) { var p = pending.Value; WriteDone(rpc ? (byte)0xFF : (byte)0xFD, (ushort)(0x01 | (p.hasCount ? 0x10 : 0)), p.cmd, p.count); }
            pending = (curCmd, count, hasCount);
        }

        void TranRequest(byte[] m)
        {
            int o = SkipHeaders(m);
            int req = BitConverter.ToUInt16(m, o);
            try
            {
                switch (req)
                {
                    case 5:
                        runner.Begin();
                        tranId = ++tranIds;
                        w.Write((byte)0xE3); w.Write((ushort)11); w.Write((byte)8); w.Write((byte)8); w.Write(tranId); w.Write((byte)0);
                        break;
                    case 7: case 8:
                        runner.TranDepth = Math.Min(runner.TranDepth, 1); // the request ends the whole transaction
                        if (req == 7) runner.Commit(); else runner.Rollback();
                        w.Write((byte)0xE3); w.Write((ushort)11); w.Write((byte)(req == 7 ? 9 : 10)); w.Write((byte)0); w.Write((byte)8); w.Write(tranId);
                        break;
                }
            }
            catch (Exception e) { rpc = false; Fail(e); return; }
            WriteDone(0xFD, 0, 0, 0);
            Flush();
        }

        // ---------- RPC ----------
        class Param { public string Name; public object Value; public bool Output; public byte Type; public int Ordinal; public Col Col; }

        void Rpc(byte[] m, byte status)
        {
            Reset(status);
            int o = SkipHeaders(m);
            var rd = new BinaryReader(new MemoryStream(m, o, m.Length - o), Encoding.Unicode);
            while (true)
            {
                int nameLen = rd.ReadUInt16();
                string proc;
                if (nameLen == 0xFFFF) { int id = rd.ReadUInt16(); proc = id == 10 ? "sp_executesql" : "#" + id; }
                else proc = Encoding.Unicode.GetString(rd.ReadBytes(nameLen * 2));
                rd.ReadUInt16(); // option flags
                var ps = new List<Param>();
                bool last = true;
                while (rd.BaseStream.Position < rd.BaseStream.Length)
                {
                    byte next = m[o + rd.BaseStream.Position];
                    if (next == 0x80 || next == 0xFF) { rd.ReadByte(); last = false; break; } // several RPCs in one request
                    var p = new Param { Ordinal = ps.Count };
                    int nl = rd.ReadByte();
                    p.Name = Encoding.Unicode.GetString(rd.ReadBytes(nl * 2));
                    p.Output = (rd.ReadByte() & 1) != 0;
                    p.Value = ReadValue(rd, out p.Type, out p.Col);
                    ps.Add(p);
                }
                if (!RunRpc(proc, ps, last) || last) break;
            }
            Flush();
        }

        bool RunRpc(string proc, List<Param> ps, bool last)
        {
            rpc = true; pending = null;
            var outs = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
            int ret = 0;
            try
            {
                string pn = proc.Split('.').Last().Trim('[', ']');
                if (pn.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase))
                {
                    var c = new Runner.Ctx { Sink = this };
                    foreach (var p in ps.Skip(2)) c.Vars[p.Name.ToLowerInvariant()] = p.Value;
                    runner.RunBatch(Convert.ToString(ps[0].Value), c);
                    foreach (var p in ps.Skip(2)) if (p.Output) outs[p.Name] = c.Vars[p.Name.ToLowerInvariant()];
                }
                else
                {
                    var args = ps.Select(p => new Runner.Arg { Name = p.Name == "" ? null : p.Name.ToLowerInvariant(), Value = p.Value, Output = p.Output }).ToList();
                    foreach (var kv in runner.CallProc(pn, args, this, out ret)) outs[kv.Key] = kv.Value;
                }
            }
            catch (Exception e)
            {
                if (pending != null) { var p = pending.Value; WriteDone(0xFF, (ushort)(0x01 | (p.hasCount ? 0x10 : 0)), p.cmd, p.count); pending = null; }
                Error(e);
                WriteDone(0xFE, 0x02, 0, 0);
                return false;
            }
            if (pending != null) { var pd = pending.Value; WriteDone(0xFF, (ushort)(0x01 | (pd.hasCount ? 0x10 : 0)), pd.cmd, pd.count); pending = null; }
            w.Write((byte)0x79); w.Write(ret);
            foreach (var p in ps.Where(x => x.Output))
            {
                outs.TryGetValue(p.Name, out var v);
                w.Write((byte)0xAC); w.Write((ushort)p.Ordinal); BVar(p.Name); w.Write((byte)1); w.Write(0); w.Write((ushort)0);
                TypeInfo(p.Col); Value(p.Col, v);
            }
            WriteDone(0xFE, (ushort)(last ? 0 : 1), 0, 0);
            return true;
        }

        object ReadValue(BinaryReader r, out byte type, out Col col)
        {
            type = r.ReadByte();
            col = new Col { Kind = CK.NVarChar };
            switch (type)
            {
                case 0x26: case 0x68: case 0x6D: case 0x6F: case 0x24: case 0x6E:
                    {
                        int max = r.ReadByte();
                        col.Kind = type == 0x68 ? CK.Bit : type == 0x6D ? CK.Float : type == 0x6F ? CK.DateTime : type == 0x24 ? CK.Guid : type == 0x6E ? CK.Decimal : max == 8 ? CK.BigInt : max == 2 ? CK.SmallInt : max == 1 ? CK.TinyInt : CK.Int;
                        if (type == 0x6E) { col.Prec = 19; col.Scale = 4; }
                        int len = r.ReadByte();
                        if (len == 0) return null;
                        var b = r.ReadBytes(len);
                        switch (type)
                        {
                            case 0x26: return len == 1 ? b[0] : len == 2 ? BitConverter.ToInt16(b, 0) : len == 4 ? BitConverter.ToInt32(b, 0) : (object)BitConverter.ToInt64(b, 0);
                            case 0x68: return b[0] != 0;
                            case 0x6D: return len == 4 ? BitConverter.ToSingle(b, 0) : BitConverter.ToDouble(b, 0);
                            case 0x24: return new Guid(b);
                            case 0x6E:
                                long mv = len == 4 ? BitConverter.ToInt32(b, 0) : ((long)BitConverter.ToInt32(b, 0) << 32) | BitConverter.ToUInt32(b, 4);
                                return mv / 10000m;
                            default:
                                if (len == 4) return new DateTime(1900, 1, 1).AddDays(BitConverter.ToUInt16(b, 0)).AddMinutes(BitConverter.ToUInt16(b, 2));
                                return new DateTime(1900, 1, 1).AddDays(BitConverter.ToInt32(b, 0)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(b, 4) * 10 / 3.0));
                        }
                    }
                case 0x6A: case 0x6C:
                    {
                        r.ReadByte(); col.Kind = CK.Decimal; col.Prec = r.ReadByte(); col.Scale = r.ReadByte();
                        int len = r.ReadByte();
                        if (len == 0) return null;
                        bool pos = r.ReadByte() == 1;
                        var b = r.ReadBytes(len - 1);
                        var ints = new int[4];
                        for (int i = 0; i < Math.Min(12, b.Length); i++) ints[i / 4] |= b[i] << (8 * (i % 4));
                        return new decimal(ints[0], ints[1], ints[2], !pos, (byte)col.Scale);
                    }
                case 0x28: case 0x29: case 0x2A: case 0x2B:
                    {
                        int scale = type == 0x28 ? 0 : r.ReadByte();
                        col.Kind = CK.DateTime;
                        int len = r.ReadByte();
                        if (len == 0) return null;
                        var b = r.ReadBytes(len);
                        int tl = type == 0x28 ? 0 : scale <= 2 ? 3 : scale <= 4 ? 4 : 5;
                        long ticks = 0;
                        for (int i = 0; i < tl; i++) ticks |= (long)b[i] << (8 * i);
                        ticks *= (long)Math.Pow(10, 7 - scale);
                        if (type == 0x29) return new DateTime(1900, 1, 1).AddTicks(ticks);
                        int days = b[tl] | (b[tl + 1] << 8) | (b[tl + 2] << 16);
                        var dt = new DateTime(1, 1, 1).AddDays(days).AddTicks(ticks);
                        if (type == 0x2B) dt = dt.AddMinutes(BitConverter.ToInt16(b, tl + 3));
                        return dt;
                    }
                case 0xE7: case 0xEF: case 0xA7: case 0xAF: case 0xA5: case 0xAD:
                    {
                        int max = r.ReadUInt16();
                        bool bin = type == 0xA5 || type == 0xAD, uni = type == 0xE7 || type == 0xEF;
                        if (!bin) r.ReadBytes(5);
                        col.Kind = bin ? CK.Binary : CK.NVarChar; col.Max = true;
                        byte[] b;
                        if (max == 0xFFFF) b = Plp(r);
                        else { int len = r.ReadUInt16(); b = len == 0xFFFF ? null : r.ReadBytes(len); }
                        if (b == null) return null;
                        return bin ? (object)b : uni ? Encoding.Unicode.GetString(b) : Encoding.Default.GetString(b);
                    }
                case 0x63: case 0x23: case 0x22:
                    {
                        r.ReadInt32();
                        if (type != 0x22) r.ReadBytes(5);
                        col.Kind = type == 0x22 ? CK.Binary : CK.NVarChar; col.Max = true;
                        int len = r.ReadInt32();
                        if (len == -1) return null;
                        var b = r.ReadBytes(len);
                        return type == 0x22 ? (object)b : type == 0x63 ? Encoding.Unicode.GetString(b) : Encoding.Default.GetString(b);
                    }
                case 0xF1:
                    {
                        if (r.ReadByte() != 0) { r.ReadBytes(r.ReadByte() * 2); r.ReadBytes(r.ReadByte() * 2); r.ReadBytes(r.ReadUInt16() * 2); }
                        col.Max = true;
                        var b = Plp(r);
                        return b == null ? null : Encoding.Unicode.GetString(b);
                    }
                default: throw new SqlError("Unsupported parameter type 0x" + type.ToString("X2"));
            }
        }

        static byte[] Plp(BinaryReader r)
        {
            ulong total = r.ReadUInt64();
            if (total == ulong.MaxValue) return null;
            var ms = new MemoryStream();
            while (true) { int n = r.ReadInt32(); if (n == 0) break; ms.Write(r.ReadBytes(n), 0, n); }
            return ms.ToArray();
        }

        // ---------- results ----------
        public void Result(ResultSet rs)
        {
            foreach (var c in rs.Cols)
                if (c.Kind == CK.NVarChar || c.Kind == CK.Binary)
                    c.Max = c.Max || rs.Rows.Any(row => row[rs.Cols.IndexOf(c)] is string s && s.Length > 4000 || row[rs.Cols.IndexOf(c)] is byte[] b && b.Length > 8000);
            if (pending != null) { var p = pending.Value; WriteDone(rpc ? (byte)0xFF : (byte)0xFD, (ushort)(0x01 | (p.hasCount ? 0x10 : 0)), p.cmd, p.count); pending = null; }
            w.Write((byte)0x81); w.Write((ushort)rs.Cols.Count);
            foreach (var c in rs.Cols)
            {
                w.Write(0); w.Write((ushort)0x09);
                TypeInfo(c);
                BVar(c.Name ?? "");
            }
            foreach (var row in rs.Rows)
            {
                w.Write((byte)0xD1);
                for (int i = 0; i < rs.Cols.Count; i++) Value(rs.Cols[i], row[i]);
            }
        }

        void TypeInfo(Col c)
        {
            switch (c.Kind)
            {
                case CK.TinyInt: w.Write((byte)0x26); w.Write((byte)1); break;
                case CK.SmallInt: w.Write((byte)0x26); w.Write((byte)2); break;
                case CK.Int: w.Write((byte)0x26); w.Write((byte)4); break;
                case CK.BigInt: w.Write((byte)0x26); w.Write((byte)8); break;
                case CK.Bit: w.Write((byte)0x68); w.Write((byte)1); break;
                case CK.Float: w.Write((byte)0x6D); w.Write((byte)8); break;
                case CK.DateTime: w.Write((byte)0x6F); w.Write((byte)8); break;
                case CK.Guid: w.Write((byte)0x24); w.Write((byte)16); break;
                case CK.Decimal: w.Write((byte)0x6A); w.Write((byte)17); w.Write((byte)Math.Max(1, Math.Min(38, c.Prec))); w.Write((byte)c.Scale); break;
                case CK.Binary: w.Write((byte)0xA5); w.Write((ushort)(c.Max ? 0xFFFF : 8000)); break;
                default: w.Write((byte)0xE7); w.Write((ushort)(c.Max ? 0xFFFF : 8000)); w.Write(Collation); break;
            }
        }

        static readonly string[] DateFormats = { "yyyy-MM-dd HH:mm:ss.FFFFFFF", "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd HH:mm", "yyyy-MM-dd", "yyyy-MM-ddTHH:mm:ss.FFFFFFF", "yyyy/M/d H:mm:ss", "yyyy/M/d", "M/d/yyyy H:mm:ss", "M/d/yyyy h:mm:ss tt", "M/d/yyyy" };

        void Value(Col c, object v)
        {
            if (v is string s0 && c.Kind != CK.NVarChar)
            {
                if (c.Kind == CK.DateTime) v = DateTime.TryParseExact(s0, DateFormats, CultureInfo.InvariantCulture, DateTimeStyles.None, out var dt) || DateTime.TryParse(s0, CultureInfo.InvariantCulture, DateTimeStyles.None, out dt) ? dt : (object)null;
                else if (c.Kind == CK.Guid) v = Guid.TryParse(s0, out var g) ? g : (object)null;
                else if (c.Kind == CK.Binary) v = Encoding.Unicode.GetBytes(s0);
                else if (c.Kind == CK.Bit) v = s0 == "1" || s0.Equals("true", StringComparison.OrdinalIgnoreCase);
                else v = double.TryParse(s0, NumberStyles.Float, CultureInfo.InvariantCulture, out var d) ? d : (object)null;
            }
            switch (c.Kind)
            {
                case CK.TinyInt: case CK.SmallInt: case CK.Int: case CK.BigInt:
                    {
                        int n = c.Kind == CK.TinyInt ? 1 : c.Kind == CK.SmallInt ? 2 : c.Kind == CK.Int ? 4 : 8;
                        if (v == null) { w.Write((byte)0); return; }
                        long l = v is bool b ? (b ? 1 : 0) : Convert.ToInt64(v, CultureInfo.InvariantCulture);
                        w.Write((byte)n);
                        if (n == 1) w.Write((byte)l); else if (n == 2) w.Write((short)l); else if (n == 4) w.Write((int)l); else w.Write(l);
                        return;
                    }
                case CK.Bit:
                    if (v == null) { w.Write((byte)0); return; }
                    w.Write((byte)1); w.Write((byte)(v is bool bb ? (bb ? 1 : 0) : Convert.ToInt64(v) != 0 ? 1 : 0)); return;
                case CK.Float:
                    if (v == null) { w.Write((byte)0); return; }
                    w.Write((byte)8); w.Write(Convert.ToDouble(v, CultureInfo.InvariantCulture)); return;
                case CK.DateTime:
                    {
                        if (!(v is DateTime d)) { w.Write((byte)0); return; }
                        var b = new DateTime(1900, 1, 1);
                        int days = (int)Math.Floor((d.Date - b).TotalDays);
                        uint ticks = (uint)Math.Round((d - d.Date).TotalMilliseconds * 0.3);
                        w.Write((byte)8); w.Write(days); w.Write(ticks); return;
                    }
                case CK.Guid:
                    if (!(v is Guid gg)) { w.Write((byte)0); return; }
                    w.Write((byte)16); w.Write(gg.ToByteArray()); return;
                case CK.Decimal:
                    {
                        if (v == null) { w.Write((byte)0); return; }
                        decimal m = Convert.ToDecimal(v, CultureInfo.InvariantCulture);
                        decimal scaled = Math.Round(m * (decimal)Math.Pow(10, c.Scale));
                        var bits = decimal.GetBits(decimal.Truncate(Math.Abs(scaled)));
                        w.Write((byte)17); w.Write((byte)(scaled < 0 ? 0 : 1));
                        w.Write(bits[0]); w.Write(bits[1]); w.Write(bits[2]); w.Write(0);
                        return;
                    }
                case CK.Binary:
                    {
                        var b = v as byte[];
                        if (c.Max) Plp(b);
                        else if (b == null) w.Write((ushort)0xFFFF);
                        else { w.Write((ushort)b.Length); w.Write(b); }
                        return;
                    }
                default:
                    {
                        string s = v == null ? null : v is DateTime dt2 ? dt2.ToString("yyyy-MM-dd HH:mm:ss.fff", CultureInfo.InvariantCulture) : v is bool bo ? (bo ? "1" : "0") : Convert.ToString(v, CultureInfo.InvariantCulture);
                        var b = s == null ? null : Encoding.Unicode.GetBytes(s);
                        if (c.Max) Plp(b);
                        else if (b == null) w.Write((ushort)0xFFFF);
                        else { w.Write((ushort)b.Length); w.Write(b); }
                        return;
                    }
            }
        }

        void Plp(byte[] b)
        {
            if (b == null) { w.Write(ulong.MaxValue); return; }
            w.Write((ulong)b.Length);
            if (b.Length > 0) { w.Write(b.Length); w.Write(b); }
            w.Write(0);
        }
    }
}
