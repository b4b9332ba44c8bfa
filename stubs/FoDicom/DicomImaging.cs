// Stand-in for fo-dicom (not the vendor's code): only the members Fennedex calls.
// Native (uncompressed) pixel data (PS3.5 8, PS3.3 C.7.6.3) and its rendering to a bitmap with the
// modality rescale and the VOI window (PS3.3 C.11.2.1.2), else the frame's min/max.
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.Runtime.InteropServices;

namespace FellowOakDicom.Imaging
{
    public enum PixelRepresentation { Unsigned = 0, Signed = 1 }

    public sealed class FrameBuffer
    {
        public byte[] Data { get; }
        internal FrameBuffer(byte[] data) { Data = data; }
    }

    public sealed class DicomPixelData
    {
        readonly DicomDataset ds;
        public int Width { get; private set; }
        public int Height { get; private set; }
        public int NumberOfFrames { get; private set; }
        public int BitsAllocated { get; private set; }
        internal int BitsStored { get; private set; }
        public int SamplesPerPixel { get; private set; }
        public PixelRepresentation PixelRepresentation { get; private set; }
        internal string Photometric { get; private set; }
        internal int Planar { get; private set; }
        DicomPixelData(DicomDataset dataset) { ds = dataset; }

        public static DicomPixelData Create(DicomDataset dataset)
        {
            // Real fo-dicom wraps encapsulated pixel data in its own pixel-data type rather than
            // throwing here.
            if (dataset.InternalTransferSyntax.IsEncapsulated) throw new NotSupportedException("Compressed pixel data: " + dataset.InternalTransferSyntax);
            var p = new DicomPixelData(dataset)
            {
                Width = dataset.GetSingleValueOrDefault(DicomTag.Columns, 0),
                Height = dataset.GetSingleValueOrDefault(DicomTag.Rows, 0),
                NumberOfFrames = Math.Max(1, dataset.GetSingleValueOrDefault(DicomTag.NumberOfFrames, 1)),
                BitsAllocated = dataset.GetSingleValueOrDefault(DicomTag.BitsAllocated, 8),
                SamplesPerPixel = dataset.GetSingleValueOrDefault(DicomTag.SamplesPerPixel, 1),
                PixelRepresentation = (PixelRepresentation)dataset.GetSingleValueOrDefault(DicomTag.PixelRepresentation, 0),
                Photometric = dataset.GetSingleValueOrDefault(DicomTag.PhotometricInterpretation, "MONOCHROME2").Trim(),
                Planar = dataset.GetSingleValueOrDefault(DicomTag.PlanarConfiguration, 0),
            };
            p.BitsStored = dataset.GetSingleValueOrDefault(DicomTag.BitsStored, p.BitsAllocated);
            return p;
        }

        public FrameBuffer GetFrame(int frame)
        {
            if (!ds.Contains(DicomTag.PixelData)) throw new DicomDataException("No pixel data");
            var all = ds.Items[DicomTag.PixelData.Key].Data;
            int size = Width * Height * SamplesPerPixel * BitsAllocated / 8;
            if (frame < 0 || frame >= NumberOfFrames || (long)(frame + 1) * size > all.Length) throw new ArgumentOutOfRangeException(nameof(frame));
            var d = new byte[size];
            Buffer.BlockCopy(all, frame * size, d, 0, size);
            return new FrameBuffer(d);
        }
    }

    public interface IImage
    {
        Bitmap AsClonedBitmap();
    }

    public class DicomImage
    {
        readonly DicomDataset ds;
        readonly int first;
        public DicomImage(DicomDataset dataset, int frame = 0) { ds = dataset; first = frame; }

        public IImage RenderImage(int frame = 0)
        {
            var pix = DicomPixelData.Create(ds);
            var d = pix.GetFrame(first + frame).Data;
            int n = pix.Width * pix.Height;
            var argb = new int[n];
            // This stub renders only 8-bit RGB and 8- or 16-bit MONOCHROME1/2. Real fo-dicom also
            // renders other photometric interpretations such as PALETTE COLOR and YBR.
            if (pix.SamplesPerPixel == 3 && pix.BitsAllocated == 8 && pix.Photometric == "RGB")
            {
                for (int i = 0; i < n; i++)
                {
                    int r, g, b;
                    if (pix.Planar == 0) { r = d[3 * i]; g = d[3 * i + 1]; b = d[3 * i + 2]; }
                    else { r = d[i]; g = d[n + i]; b = d[2 * n + i]; }
                    argb[i] = unchecked((int)0xFF000000) | r << 16 | g << 8 | b;
                }
            }
            else if (pix.SamplesPerPixel == 1 && pix.Photometric.StartsWith("MONOCHROME") && (pix.BitsAllocated == 8 || pix.BitsAllocated == 16))
            {
                double slope = ds.GetSingleValueOrDefault(DicomTag.RescaleSlope, 1.0), inter = ds.GetSingleValueOrDefault(DicomTag.RescaleIntercept, 0.0);
                if (slope == 0) slope = 1;
                int bits = Math.Min(pix.BitsStored, pix.BitsAllocated), mask = (1 << bits) - 1;
                var v = new double[n];
                double min = double.MaxValue, max = double.MinValue;
                for (int i = 0; i < n; i++)
                {
                    int s = (pix.BitsAllocated == 8 ? d[i] : d[2 * i] | d[2 * i + 1] << 8) & mask;
                    if (pix.PixelRepresentation == PixelRepresentation.Signed && (s >> (bits - 1)) != 0) s -= 1 << bits;
                    v[i] = s * slope + inter;
                    min = Math.Min(min, v[i]); max = Math.Max(max, v[i]);
                }
                double c = (min + max) / 2, w = max - min + 1;
                if (ds.Contains(DicomTag.WindowCenter) && ds.Contains(DicomTag.WindowWidth))
                {
                    var wc = ds.GetValues<double>(DicomTag.WindowCenter); var ww = ds.GetValues<double>(DicomTag.WindowWidth);
                    if (wc.Length > 0 && ww.Length > 0 && ww[0] >= 1) { c = wc[0]; w = ww[0]; }
                }
                bool invert = pix.Photometric == "MONOCHROME1";
                for (int i = 0; i < n; i++)
                {
                    double x = v[i], y;
                    if (x <= c - 0.5 - (w - 1) / 2) y = 0;
                    else if (x > c - 0.5 + (w - 1) / 2) y = 255;
                    else y = ((x - (c - 0.5)) / Math.Max(1, w - 1) + 0.5) * 255;
                    int g = (int)Math.Round(Math.Max(0, Math.Min(255, y)));
                    if (invert) g = 255 - g;
                    argb[i] = unchecked((int)0xFF000000) | g << 16 | g << 8 | g;
                }
            }
            else throw new NotSupportedException("Unsupported photometric interpretation " + pix.Photometric);
            return new RenderedImage(pix.Width, pix.Height, argb);
        }

        sealed class RenderedImage : IImage
        {
            readonly int w, h; readonly int[] px;
            internal RenderedImage(int width, int height, int[] pixels) { w = width; h = height; px = pixels; }
            public Bitmap AsClonedBitmap()
            {
                var bmp = new Bitmap(w, h, PixelFormat.Format32bppArgb);
                var bd = bmp.LockBits(new Rectangle(0, 0, w, h), ImageLockMode.WriteOnly, PixelFormat.Format32bppArgb);
                for (int y = 0; y < h; y++) Marshal.Copy(px, y * w, bd.Scan0 + y * bd.Stride, w);
                bmp.UnlockBits(bd);
                return bmp;
            }
        }
    }
}

namespace FellowOakDicom.Imaging.Codec
{
    // Only native little-endian syntaxes convert (the bytes stay as they are); there is no codec
    // for compressed data, so an encapsulated input throws.
    public class DicomTranscoder
    {
        readonly DicomTransferSyntax from, to;
        public DicomTranscoder(DicomTransferSyntax inputSyntax, DicomTransferSyntax outputSyntax, object inputCodecParams = null, object outputCodecParams = null)
        { from = inputSyntax; to = outputSyntax; }

        public DicomDataset Transcode(DicomDataset dataset)
        {
            // Real fo-dicom decompresses and compresses here through its registered codecs. This
            // stub changes only the syntax label and keeps the bytes unchanged.
            if (from.IsEncapsulated || to.IsEncapsulated) throw new NotSupportedException("No codec for " + (from.IsEncapsulated ? from : to));
            return dataset.Clone(to);
        }
    }
}
