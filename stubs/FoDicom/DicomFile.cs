// Stand-in for fo-dicom (not the vendor's code): only the members Fennedex calls.
// Part-10 files (PS3.10 7.1) and the little-endian element encoding (PS3.5 7) shared with the network.
using System;
using System.IO;
using System.IO.Compression;
using System.Text;
using System.Threading.Tasks;

namespace FellowOakDicom
{
    public class DicomFile
    {
        public DicomDataset Dataset { get; }
        internal DicomFile(DicomDataset dataset) { Dataset = dataset; }

        public static DicomFile Open(string fileName)
        {
            var b = File.ReadAllBytes(fileName);
            if (b.Length < 132 || Encoding.ASCII.GetString(b, 128, 4) != "DICM") throw new DicomDataException("Not a DICOM Part-10 file: " + fileName);
            var r = new DicomReader(b, 132);
            var meta = new DicomDataset();
            r.Read(meta, true, b.Length, metaOnly: true);
            var ts = DicomTransferSyntax.Parse(meta.GetString(DicomTag.TransferSyntaxUID));
            var ds = DicomCodec.Decode(b, r.Pos, ts);
            return new DicomFile(ds);
        }

        public Task SaveAsync(string fileName)
        {
            var ts = Dataset.InternalTransferSyntax;
            // Real fo-dicom writes a deflated dataset compressed under its own syntax. This stub
            // inflates it and labels the file explicit VR little endian.
            if (ts.IsDeflate) ts = DicomTransferSyntax.ExplicitVRLittleEndian; // stored inflated
            var meta = new DicomDataset();
            meta.Add(new DicomItem(DicomTag.FileMetaInformationVersion, "OB", new byte[] { 0, 1 }));
            meta.AddOrUpdate(DicomTag.MediaStorageSOPClassUID, Dataset.Contains(DicomTag.SOPClassUID) ? Dataset.GetString(DicomTag.SOPClassUID) : "");
            meta.AddOrUpdate(DicomTag.MediaStorageSOPInstanceUID, Dataset.Contains(DicomTag.SOPInstanceUID) ? Dataset.GetString(DicomTag.SOPInstanceUID) : "");
            meta.AddOrUpdate(DicomTag.TransferSyntaxUID, ts.UID.UID);
            meta.AddOrUpdate(DicomTag.ImplementationClassUID, DicomUID.Implementation.UID);
            meta.AddOrUpdate(DicomTag.ImplementationVersionName, "FODICOM_STANDIN");
            var body = DicomCodec.Encode(meta, true);
            using (var f = new BinaryWriter(File.Create(fileName)))
            {
                f.Write(new byte[128]);
                f.Write(Encoding.ASCII.GetBytes("DICM"));
                f.Write(new byte[] { 2, 0, 0, 0, (byte)'U', (byte)'L', 4, 0 }); // (0002,0000) group length
                f.Write((uint)body.Length);
                f.Write(body);
                f.Write(DicomCodec.Encode(Dataset, ts.IsExplicitVR));
            }
            // The file is fully written before this returns and the task is already complete. Real
            // fo-dicom writes asynchronously.
            return Task.CompletedTask;
        }
    }

    internal static class DicomCodec
    {
        internal const uint Undefined = 0xFFFFFFFF;

        // VRs with a 4-byte length after 2 reserved bytes in explicit VR (PS3.5 7.1.2).
        internal static bool LongVR(string vr) => "OB OD OF OL OV OW SQ SV UC UN UR UT UV".Contains(vr);

        internal static DicomDataset Decode(byte[] b, int pos, DicomTransferSyntax ts)
        {
            if (ts.IsDeflate)
            {
                using (var z = new DeflateStream(new MemoryStream(b, pos, b.Length - pos), CompressionMode.Decompress))
                using (var m = new MemoryStream()) { z.CopyTo(m); b = m.ToArray(); pos = 0; }
            }
            var ds = new DicomDataset { InternalTransferSyntax = ts };
            new DicomReader(b, pos).Read(ds, ts.IsExplicitVR, b.Length);
            return ds;
        }

        internal static byte[] Encode(DicomDataset ds, DicomTransferSyntax ts)
        {
            var b = Encode(ds, ts.IsExplicitVR);
            if (!ts.IsDeflate) return b;
            using (var m = new MemoryStream())
            {
                using (var z = new DeflateStream(m, CompressionMode.Compress, true)) z.Write(b, 0, b.Length);
                return m.ToArray();
            }
        }

        internal static byte[] Encode(DicomDataset ds, bool expl)
        {
            using (var m = new MemoryStream())
            {
                Write(new BinaryWriter(m), ds, expl);
                return m.ToArray();
            }
        }

        static void Header(BinaryWriter w, DicomTag tag, string vr, uint len, bool expl)
        {
            w.Write(tag.Group); w.Write(tag.Element);
            if (!expl) { w.Write(len); return; }
            w.Write(Encoding.ASCII.GetBytes(vr));
            if (LongVR(vr)) { w.Write((ushort)0); w.Write(len); } else w.Write((ushort)len);
        }

        static void Write(BinaryWriter w, DicomDataset ds, bool expl)
        {
            foreach (var item in ds.Items.Values)
            {
                if (item is DicomSequence sq)
                {
                    Header(w, sq.Tag, "SQ", Undefined, expl);
                    foreach (var child in sq.Items)
                    {
                        w.Write(0xE000FFFEu); w.Write(Undefined);
                        Write(w, child, expl);
                        w.Write(0xE00DFFFEu); w.Write(0u);
                    }
                    w.Write(0xE0DDFFFEu); w.Write(0u);
                }
                else if (item.UndefinedLength)
                {
                    Header(w, item.Tag, item.VR, Undefined, expl);
                    w.Write(item.Data);
                }
                else
                {
                    var d = item.Data;
                    var vr = expl && LongVR(item.VR) == false && d.Length > 0xFFFF ? "UN" : item.VR;
                    int pad = d.Length & 1;
                    Header(w, item.Tag, vr, (uint)(d.Length + pad), expl);
                    w.Write(d);
                    // Text pads with a space, UIDs and binary values with a zero byte (PS3.5 6.2).
                    if (pad == 1) w.Write((byte)(IsSpacePadded(item.VR) ? ' ' : 0));
                }
            }
        }

        static bool IsSpacePadded(string vr) => "AE AS CS DA DS DT IS LO LT PN SH ST TM UC UR UT".Contains(vr);
    }

    internal sealed class DicomReader
    {
        readonly byte[] b;
        int p;
        internal DicomReader(byte[] buffer, int pos) { b = buffer; p = pos; }
        internal int Pos => p;

        ushort U16() { Need(2); var v = BitConverter.ToUInt16(b, p); p += 2; return v; }
        uint U32() { Need(4); var v = BitConverter.ToUInt32(b, p); p += 4; return v; }
        void Need(long n) { if (p + n > b.Length) throw new DicomDataException("DICOM data truncated"); }

        // Reads elements up to end, or up to an item delimiter for an undefined-length item.
        internal void Read(DicomDataset ds, bool expl, long end, bool metaOnly = false)
        {
            while (p < end)
            {
                if (metaOnly && (p + 2 > b.Length || BitConverter.ToUInt16(b, p) != 2)) return;
                ushort g = U16(), e = U16();
                if (g == 0xFFFE) { U32(); if (e == 0xE00D) return; continue; }
                var tag = new DicomTag(g, e);
                string vr; uint len;
                if (expl)
                {
                    Need(2); vr = Encoding.ASCII.GetString(b, p, 2); p += 2;
                    if (DicomCodec.LongVR(vr)) { U16(); len = U32(); } else len = U16();
                }
                else { vr = DicomTag.VROf(tag.Key); len = U32(); }

                if (vr == "SQ" || (len == DicomCodec.Undefined && tag.Key != DicomTag.PixelData.Key))
                {
                    // Undefined-length UN holds an implicit VR sequence (PS3.5 6.2.2).
                    var sq = new DicomSequence(tag);
                    ReadSequence(sq, expl && vr != "UN", len);
                    ds.Add(sq);
                }
                else if (len == DicomCodec.Undefined)
                {
                    // Encapsulated pixel data: kept as it is, fragments and delimiter included.
                    int start = p;
                    while (true)
                    {
                        ushort ig = U16(), ie = U16(); uint il = U32();
                        if (ig == 0xFFFE && ie == 0xE0DD) break;
                        Need(il); p += (int)il;
                    }
                    ds.Add(new DicomItem(tag, vr, Copy(start, p - start)) { UndefinedLength = true });
                }
                else
                {
                    Need(len);
                    ds.Add(new DicomItem(tag, vr, Copy(p, (int)len)));
                    p += (int)len;
                }
            }
        }

        void ReadSequence(DicomSequence sq, bool expl, uint len)
        {
            long end = len == DicomCodec.Undefined ? long.MaxValue : p + (long)len;
            while (p < end)
            {
                ushort g = U16(), e = U16(); uint il = U32();
                if (g == 0xFFFE && e == 0xE0DD) return;
                if (g != 0xFFFE || e != 0xE000) throw new DicomDataException("Bad sequence item");
                var item = new DicomDataset();
                Read(item, expl, il == DicomCodec.Undefined ? long.MaxValue : p + (long)il);
                sq.Items.Add(item);
            }
        }

        byte[] Copy(int start, int n) { var d = new byte[n]; Buffer.BlockCopy(b, start, d, 0, n); return d; }
    }
}
