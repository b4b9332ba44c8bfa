// Stand-in for fo-dicom (not the vendor's code): only the members Fennedex calls.
// Data elements, tags, UIDs, transfer syntaxes and data sets (DICOM PS3.5, little endian only).
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Numerics;
using System.Text;

namespace FellowOakDicom
{
    public sealed class DicomTag
    {
        static readonly Dictionary<uint, string> VRs = new Dictionary<uint, string>();
        internal ushort Group { get; }
        internal ushort Element { get; }
        internal uint Key => (uint)Group << 16 | Element;
        internal DicomTag(ushort group, ushort element) { Group = group; Element = element; }
        /// <summary>
        /// Only the tags declared below are recorded with a VR. Real fo-dicom looks each tag up in
        /// the full DICOM data dictionary, so a standard tag not listed here is read here as UN
        /// from implicit VR data but would get its proper VR there.
        /// </summary>
        static DicomTag T(ushort g, ushort e, string vr) { VRs[(uint)g << 16 | e] = vr; return new DicomTag(g, e); }
        // Implicit VR data carries no VR: it is taken from this list; group lengths are UL, others UN.
        internal static string VROf(uint key) => VRs.TryGetValue(key, out var vr) ? vr : (key & 0xFFFF) == 0 ? "UL" : "UN";
        public override string ToString() => $"({Group:X4},{Element:X4})";

        // command group (PS3.7 E.1)
        internal static readonly DicomTag AffectedSOPClassUID = T(0x0000, 0x0002, "UI");
        internal static readonly DicomTag CommandField = T(0x0000, 0x0100, "US");
        internal static readonly DicomTag MessageID = T(0x0000, 0x0110, "US");
        internal static readonly DicomTag MessageIDBeingRespondedTo = T(0x0000, 0x0120, "US");
        internal static readonly DicomTag Priority = T(0x0000, 0x0700, "US");
        internal static readonly DicomTag CommandDataSetType = T(0x0000, 0x0800, "US");
        internal static readonly DicomTag Status = T(0x0000, 0x0900, "US");
        internal static readonly DicomTag AffectedSOPInstanceUID = T(0x0000, 0x1000, "UI");
        // file meta group (PS3.10 7.1)
        internal static readonly DicomTag FileMetaInformationVersion = T(0x0002, 0x0001, "OB");
        internal static readonly DicomTag MediaStorageSOPClassUID = T(0x0002, 0x0002, "UI");
        internal static readonly DicomTag MediaStorageSOPInstanceUID = T(0x0002, 0x0003, "UI");
        internal static readonly DicomTag TransferSyntaxUID = T(0x0002, 0x0010, "UI");
        internal static readonly DicomTag ImplementationClassUID = T(0x0002, 0x0012, "UI");
        internal static readonly DicomTag ImplementationVersionName = T(0x0002, 0x0013, "SH");
        public static readonly DicomTag SourceApplicationEntityTitle = T(0x0002, 0x0016, "AE");
        // data set
        public static readonly DicomTag SpecificCharacterSet = T(0x0008, 0x0005, "CS");
        internal static readonly DicomTag SOPClassUID = T(0x0008, 0x0016, "UI");
        public static readonly DicomTag SOPInstanceUID = T(0x0008, 0x0018, "UI");
        public static readonly DicomTag AccessionNumber = T(0x0008, 0x0050, "SH");
        public static readonly DicomTag Modality = T(0x0008, 0x0060, "CS");
        public static readonly DicomTag ReferringPhysicianName = T(0x0008, 0x0090, "PN");
        public static readonly DicomTag StationName = T(0x0008, 0x1010, "SH");
        public static readonly DicomTag StudyDescription = T(0x0008, 0x1030, "LO");
        public static readonly DicomTag PatientName = T(0x0010, 0x0010, "PN");
        public static readonly DicomTag PatientID = T(0x0010, 0x0020, "LO");
        public static readonly DicomTag PatientBirthDate = T(0x0010, 0x0030, "DA");
        public static readonly DicomTag PatientSex = T(0x0010, 0x0040, "CS");
        public static readonly DicomTag SliceThickness = T(0x0018, 0x0050, "DS");
        public static readonly DicomTag SpacingBetweenSlices = T(0x0018, 0x0088, "DS");
        public static readonly DicomTag StudyInstanceUID = T(0x0020, 0x000D, "UI");
        public static readonly DicomTag SeriesInstanceUID = T(0x0020, 0x000E, "UI");
        public static readonly DicomTag InstanceNumber = T(0x0020, 0x0013, "IS");
        public static readonly DicomTag ImagePositionPatient = T(0x0020, 0x0032, "DS");
        public static readonly DicomTag ImageOrientationPatient = T(0x0020, 0x0037, "DS");
        internal static readonly DicomTag SamplesPerPixel = T(0x0028, 0x0002, "US");
        internal static readonly DicomTag PhotometricInterpretation = T(0x0028, 0x0004, "CS");
        internal static readonly DicomTag PlanarConfiguration = T(0x0028, 0x0006, "US");
        internal static readonly DicomTag NumberOfFrames = T(0x0028, 0x0008, "IS");
        internal static readonly DicomTag Rows = T(0x0028, 0x0010, "US");
        internal static readonly DicomTag Columns = T(0x0028, 0x0011, "US");
        public static readonly DicomTag PixelSpacing = T(0x0028, 0x0030, "DS");
        internal static readonly DicomTag BitsAllocated = T(0x0028, 0x0100, "US");
        internal static readonly DicomTag BitsStored = T(0x0028, 0x0101, "US");
        internal static readonly DicomTag PixelRepresentation = T(0x0028, 0x0103, "US");
        internal static readonly DicomTag WindowCenter = T(0x0028, 0x1050, "DS");
        internal static readonly DicomTag WindowWidth = T(0x0028, 0x1051, "DS");
        public static readonly DicomTag RescaleIntercept = T(0x0028, 0x1052, "DS");
        public static readonly DicomTag RescaleSlope = T(0x0028, 0x1053, "DS");
        public static readonly DicomTag ScheduledStationAETitle = T(0x0040, 0x0001, "AE");
        public static readonly DicomTag ScheduledProcedureStepStartDate = T(0x0040, 0x0002, "DA");
        public static readonly DicomTag ScheduledProcedureStepStartTime = T(0x0040, 0x0003, "TM");
        public static readonly DicomTag ScheduledPerformingPhysicianName = T(0x0040, 0x0006, "PN");
        public static readonly DicomTag ScheduledProcedureStepDescription = T(0x0040, 0x0007, "LO");
        public static readonly DicomTag ScheduledProcedureStepID = T(0x0040, 0x0009, "SH");
        public static readonly DicomTag ScheduledProcedureStepSequence = T(0x0040, 0x0100, "SQ");
        public static readonly DicomTag PixelData = T(0x7FE0, 0x0010, "OW");
    }

    public enum DicomStorageCategory { None, Image, PresentationState, StructuredReport, Waveform, Document, Raw }

    public sealed class DicomUID
    {
        public string UID { get; }
        internal DicomUID(string uid) { UID = uid; }
        public static readonly DicomUID Verification = new DicomUID("1.2.840.10008.1.1");
        public static readonly DicomUID ModalityWorklistInformationModelFind = new DicomUID("1.2.840.10008.5.1.4.31");
        internal static readonly DicomUID Implementation = new DicomUID("2.25.332393788555144845338597749437243667532");

        // A UUID-derived UID (PS3.5 B.2): "2.25." and the UUID as one unsigned integer.
        public static DicomUID Generate()
        {
            var b = Guid.NewGuid().ToByteArray().Concat(new byte[] { 0 }).ToArray();
            return new DicomUID("2.25." + new BigInteger(b).ToString(CultureInfo.InvariantCulture));
        }

        // Storage SOP classes live under 1.2.840.10008.5.1.4.1.1 (PS3.4 B.5).
        public DicomStorageCategory StorageCategory
        {
            get
            {
                const string s = "1.2.840.10008.5.1.4.1.1.";
                if (!UID.StartsWith(s)) return DicomStorageCategory.None;
                var sub = UID.Substring(s.Length).Split('.')[0];
                switch (sub)
                {
                    case "11": return DicomStorageCategory.PresentationState;
                    case "88": return DicomStorageCategory.StructuredReport;
                    case "9": return DicomStorageCategory.Waveform;
                    case "104": return DicomStorageCategory.Document;
                    case "66": return DicomStorageCategory.Raw;
                    default: return DicomStorageCategory.Image;
                }
            }
        }

        public static bool operator ==(DicomUID a, DicomUID b) => a?.UID == b?.UID;
        public static bool operator !=(DicomUID a, DicomUID b) => !(a == b);
        public override bool Equals(object o) => o is DicomUID u && u.UID == UID;
        public override int GetHashCode() => UID.GetHashCode();
        public override string ToString() => UID;
    }

    public sealed class DicomTransferSyntax
    {
        public DicomUID UID { get; }
        internal bool IsExplicitVR { get; }
        internal bool IsDeflate { get; }
        public bool IsEncapsulated { get; }
        DicomTransferSyntax(string uid, bool expl, bool deflate, bool encaps)
        { UID = new DicomUID(uid); IsExplicitVR = expl; IsDeflate = deflate; IsEncapsulated = encaps; }

        public static readonly DicomTransferSyntax ImplicitVRLittleEndian = new DicomTransferSyntax("1.2.840.10008.1.2", false, false, false);
        public static readonly DicomTransferSyntax ExplicitVRLittleEndian = new DicomTransferSyntax("1.2.840.10008.1.2.1", true, false, false);
        public static readonly DicomTransferSyntax DeflatedExplicitVRLittleEndian = new DicomTransferSyntax("1.2.840.10008.1.2.1.99", true, true, false);

        // Any other syntax is taken as explicit little endian with encapsulated (compressed) pixel data;
        // explicit big endian (retired) is refused.
        internal static DicomTransferSyntax Parse(string uid)
        {
            foreach (var ts in new[] { ImplicitVRLittleEndian, ExplicitVRLittleEndian, DeflatedExplicitVRLittleEndian })
                if (ts.UID.UID == uid) return ts;
            // Real fo-dicom reads explicit VR big endian data; this stub throws a
            // DicomDataException for it.
            if (uid == "1.2.840.10008.1.2.2") throw new DicomDataException("Big endian transfer syntax not supported");
            return new DicomTransferSyntax(uid, true, false, true);
        }
        public override string ToString() => UID.UID;
    }

    public class DicomDataException : Exception
    {
        public DicomDataException(string message) : base(message) { }
    }

    public class DicomItem
    {
        public DicomTag Tag { get; }
        internal string VR;
        internal byte[] Data;
        internal bool UndefinedLength; // encapsulated pixel data: Data holds its items and the delimiter
        internal DicomItem(DicomTag tag, string vr, byte[] data) { Tag = tag; VR = vr; Data = data; }
    }

    public class DicomSequence : DicomItem
    {
        internal readonly List<DicomDataset> Items;
        public DicomSequence(DicomTag tag, params DicomDataset[] items) : base(tag, "SQ", null) { Items = items.ToList(); }
    }

    public class DicomDataset
    {
        internal readonly SortedDictionary<uint, DicomItem> Items = new SortedDictionary<uint, DicomItem>();
        public DicomTransferSyntax InternalTransferSyntax { get; internal set; } = DicomTransferSyntax.ExplicitVRLittleEndian;

        public DicomDataset() { }

        public bool Contains(DicomTag tag) => Items.ContainsKey(tag.Key);

        internal void Add(DicomItem item) => Items[item.Tag.Key] = item;

        public DicomDataset AddOrUpdate(DicomItem item) { Add(item); return this; }

        public DicomDataset AddOrUpdate(DicomTag tag, params string[] values)
        {
            // Strings are encoded as UTF-8 when Specific Character Set contains "192", and as
            // Latin-1 otherwise. Real fo-dicom maps each defined term of Specific Character Set,
            // including ISO 2022 code extensions, to its own encoding.
            Add(new DicomItem(tag, DicomTag.VROf(tag.Key), TextEncoding.GetBytes(string.Join("\\", values))));
            return this;
        }

        internal void AddUShort(DicomTag tag, ushort value) => Add(new DicomItem(tag, "US", BitConverter.GetBytes(value)));

        // ISO_IR 192 is UTF-8; the default repertoire and ISO_IR 100 decode as Latin-1.
        internal Encoding TextEncoding =>
            Items.TryGetValue(DicomTag.SpecificCharacterSet.Key, out var cs) && Encoding.ASCII.GetString(cs.Data).Contains("192")
                ? Encoding.UTF8 : Encoding.GetEncoding(28591);

        DicomItem Get(DicomTag tag)
        {
            if (!Items.TryGetValue(tag.Key, out var item)) throw new DicomDataException("Tag " + tag + " not found in dataset");
            return item;
        }

        public string GetString(DicomTag tag)
        {
            var item = Get(tag);
            if (item is DicomSequence) throw new DicomDataException("Tag " + tag + " is a sequence");
            if (!IsText(item.VR)) return string.Join("\\", Binary(item).Select(v => Convert.ToString(v, CultureInfo.InvariantCulture)));
            return TextEncoding.GetString(item.Data).TrimEnd(' ', '\0');
        }

        public T[] GetValues<T>(DicomTag tag)
        {
            var item = Get(tag);
            var raw = IsText(item.VR)
                ? TextEncoding.GetString(item.Data).TrimEnd(' ', '\0').Split('\\').Select(s => s.Trim()).Where(s => s.Length > 0 || typeof(T) == typeof(string)).Cast<object>()
                : Binary(item);
            return raw.Select(v => (T)Convert.ChangeType(v, typeof(T), CultureInfo.InvariantCulture)).ToArray();
        }

        public T GetSingleValueOrDefault<T>(DicomTag tag, T defaultValue)
        {
            if (!Contains(tag)) return defaultValue;
            try
            {
                var v = GetValues<T>(tag);
                return v.Length == 1 ? v[0] : defaultValue;
            }
            catch (Exception) { return defaultValue; }
        }

        static readonly HashSet<string> BinaryVRs = new HashSet<string> { "US", "SS", "UL", "SL", "FL", "FD", "OB", "OW", "OF", "OD", "OL" };
        static bool IsText(string vr) => !BinaryVRs.Contains(vr);

        static IEnumerable<object> Binary(DicomItem item)
        {
            var d = item.Data;
            switch (item.VR)
            {
                case "US": for (int i = 0; i + 1 < d.Length; i += 2) yield return BitConverter.ToUInt16(d, i); break;
                case "SS": for (int i = 0; i + 1 < d.Length; i += 2) yield return BitConverter.ToInt16(d, i); break;
                case "UL": for (int i = 0; i + 3 < d.Length; i += 4) yield return BitConverter.ToUInt32(d, i); break;
                case "SL": for (int i = 0; i + 3 < d.Length; i += 4) yield return BitConverter.ToInt32(d, i); break;
                case "FL": for (int i = 0; i + 3 < d.Length; i += 4) yield return BitConverter.ToSingle(d, i); break;
                case "FD": for (int i = 0; i + 7 < d.Length; i += 8) yield return BitConverter.ToDouble(d, i); break;
                default: foreach (var x in d) yield return x; break;
            }
        }

        // Shallow copy with the same elements (used when the transfer syntax changes but the bytes stay).
        internal DicomDataset Clone(DicomTransferSyntax ts)
        {
            var c = new DicomDataset { InternalTransferSyntax = ts };
            foreach (var kv in Items) c.Items[kv.Key] = kv.Value;
            return c;
        }
    }
}
