// Stand-in for fo-dicom (not the vendor's code): only the members Fennedex calls.
// An association acceptor over TCP: upper layer PDUs (PS3.8 9.3) and the C-ECHO, C-STORE and
// C-FIND services (PS3.7 9.3), with the command set in implicit VR little endian.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading.Tasks;
using Microsoft.Extensions.Logging;
using Microsoft.Extensions.Logging.Abstractions;

namespace FellowOakDicom.Network
{
    public enum DicomPresentationContextResult : byte
    {
        Accept = 0, RejectUser = 1, RejectNoReason = 2, RejectAbstractSyntaxNotSupported = 3, RejectTransferSyntaxesNotSupported = 4, Proposed = 255
    }
    public enum DicomAbortSource { ServiceUser = 0, Unknown = 1, ServiceProvider = 2 }
    public enum DicomAbortReason
    {
        NotSpecified = 0, UnrecognizedPDU = 1, UnexpectedPDU = 2, Reserved = 3, UnrecognizedPDUParameter = 4, UnexpectedPDUParameter = 5, InvalidPDUParameter = 6
    }

    /// <summary>
    /// Only three statuses exist here, unlike fo-dicom, which defines the full DICOM status table
    /// with states and descriptions.
    /// </summary>
    public sealed class DicomStatus
    {
        internal readonly ushort Code;
        readonly string name;
        DicomStatus(ushort code, string n) { Code = code; name = n; }
        public static readonly DicomStatus Success = new DicomStatus(0x0000, "Success");
        public static readonly DicomStatus Pending = new DicomStatus(0xFF00, "Pending");
        public static readonly DicomStatus ProcessingFailure = new DicomStatus(0x0110, "Processing Failure");
        public override string ToString() => name;
    }

    public class DicomPresentationContext
    {
        internal byte ID { get; }
        public DicomUID AbstractSyntax { get; }
        internal readonly List<string> Proposed = new List<string>();
        internal DicomPresentationContextResult Result { get; private set; } = DicomPresentationContextResult.Proposed;
        internal DicomTransferSyntax AcceptedTransferSyntax { get; private set; }
        internal DicomPresentationContext(byte id, DicomUID abstractSyntax) { ID = id; AbstractSyntax = abstractSyntax; }

        public void SetResult(DicomPresentationContextResult result) => Result = result;

        // The first of the acceptor's syntaxes that the requestor proposed is taken.
        public void AcceptTransferSyntaxes(params DicomTransferSyntax[] acceptedSyntaxes)
        {
            AcceptedTransferSyntax = acceptedSyntaxes.FirstOrDefault(t => Proposed.Contains(t.UID.UID));
            Result = AcceptedTransferSyntax != null ? DicomPresentationContextResult.Accept : DicomPresentationContextResult.RejectTransferSyntaxesNotSupported;
        }
    }

    public class DicomAssociation
    {
        public string CallingAE { get; internal set; }
        internal string CalledAE { get; set; }
        public List<DicomPresentationContext> PresentationContexts { get; } = new List<DicomPresentationContext>();
        internal uint MaxPduLength;
    }

    public abstract class DicomMessage
    {
        internal readonly DicomDataset Command;
        public DicomDataset Dataset { get; set; }
        internal DicomMessage(DicomDataset command) { Command = command; }
    }

    public abstract class DicomRequest : DicomMessage
    {
        internal byte PresentationContextID;
        internal DicomRequest(DicomDataset command, DicomDataset dataset) : base(command) { Dataset = dataset; }
        internal ushort MessageID => Command.GetSingleValueOrDefault(DicomTag.MessageID, (ushort)0);
    }

    public class DicomCEchoRequest : DicomRequest { internal DicomCEchoRequest(DicomDataset c) : base(c, null) { } }
    public class DicomCFindRequest : DicomRequest { internal DicomCFindRequest(DicomDataset c, DicomDataset d) : base(c, d) { } }
    public class DicomCStoreRequest : DicomRequest
    {
        public DicomFile File { get; }
        internal DicomCStoreRequest(DicomDataset c, DicomDataset d) : base(c, d) { File = new DicomFile(d); }
    }

    public abstract class DicomResponse : DicomMessage
    {
        internal readonly DicomRequest Request;
        internal DicomStatus Status { get; }
        // The response command set (PS3.7 9.3): the request's SOP class (and instance) with the status.
        internal DicomResponse(DicomRequest request, DicomStatus status, ushort commandField) : base(new DicomDataset())
        {
            Request = request; Status = status;
            foreach (var t in new[] { DicomTag.AffectedSOPClassUID, DicomTag.AffectedSOPInstanceUID })
                if (request.Command.Contains(t)) Command.AddOrUpdate(t, request.Command.GetString(t));
            Command.AddUShort(DicomTag.CommandField, commandField);
            Command.AddUShort(DicomTag.MessageIDBeingRespondedTo, request.MessageID);
            Command.AddUShort(DicomTag.Status, status.Code);
        }
    }

    public class DicomCEchoResponse : DicomResponse { public DicomCEchoResponse(DicomCEchoRequest request, DicomStatus status) : base(request, status, 0x8030) { } }
    public class DicomCStoreResponse : DicomResponse { public DicomCStoreResponse(DicomCStoreRequest request, DicomStatus status) : base(request, status, 0x8001) { } }
    public class DicomCFindResponse : DicomResponse { public DicomCFindResponse(DicomCFindRequest request, DicomStatus status) : base(request, status, 0x8020) { } }

    public interface IDicomServiceProvider
    {
        Task OnReceiveAssociationRequestAsync(DicomAssociation association);
        Task OnReceiveAssociationReleaseRequestAsync();
        void OnReceiveAbort(DicomAbortSource source, DicomAbortReason reason);
        void OnConnectionClosed(Exception exception);
    }
    public interface IDicomCEchoProvider { Task<DicomCEchoResponse> OnCEchoRequestAsync(DicomCEchoRequest request); }
    public interface IDicomCStoreProvider
    {
        Task<DicomCStoreResponse> OnCStoreRequestAsync(DicomCStoreRequest request);
        Task OnCStoreRequestExceptionAsync(string tempFileName, Exception e);
    }
    public interface IDicomCFindProvider { IAsyncEnumerable<DicomCFindResponse> OnCFindRequestAsync(DicomCFindRequest request); }

    public interface INetworkStream : IDisposable { Stream AsStream(); }

    sealed class TcpNetworkStream : INetworkStream
    {
        readonly TcpClient client;
        internal TcpNetworkStream(TcpClient c) { client = c; }
        public Stream AsStream() => client.GetStream();
        public void Dispose() => client.Close();
    }

    public sealed class DicomServiceDependencies { internal DicomServiceDependencies() { } }

    public interface IDicomServer : IDisposable { }

    public static class DicomServerFactory
    {
        public static IDicomServer Create<T>(int port) where T : DicomService, IDicomServiceProvider => new DicomServer<T>(port);
    }

    sealed class DicomServer<T> : IDicomServer where T : DicomService
    {
        readonly TcpListener listener;
        internal DicomServer(int port)
        {
            listener = new TcpListener(IPAddress.Any, port);
            listener.Start();
            Task.Run(AcceptLoop);
        }

        async Task AcceptLoop()
        {
            while (true)
            {
                TcpClient client;
                try { client = await listener.AcceptTcpClientAsync(); } catch (Exception) { return; } // stopped
                var stream = new TcpNetworkStream(client);
                try
                {
                    var service = (T)Activator.CreateInstance(typeof(T), stream, Encoding.ASCII, NullLogger.Instance, new DicomServiceDependencies());
                    _ = Task.Run(service.RunAsync);
                }
                catch (Exception) { stream.Dispose(); }
            }
        }

        public void Dispose() => listener.Stop();
    }

    public abstract class DicomService
    {
        /// <summary>
        /// The maximum PDU length offered to requestors is fixed here, unlike fo-dicom, where it
        /// comes from the service options.
        /// </summary>
        const uint OwnMaxPdu = 16384;
        readonly INetworkStream network;
        readonly Stream stream;
        DicomAssociation association;

        /// <summary>
        /// The fallback encoding, logger and dependencies are ignored here. fo-dicom, by contrast,
        /// uses the encoding for text without a character set and logs through the logger.
        /// </summary>
        protected DicomService(INetworkStream stream, Encoding fallbackEncoding, ILogger log, DicomServiceDependencies dependencies)
        {
            network = stream; this.stream = stream.AsStream();
        }

        internal async Task RunAsync()
        {
            Exception error = null;
            try
            {
                var provider = (IDicomServiceProvider)this;
                MemoryStream cmd = null, data = null;
                DicomDataset command = null;
                while (true)
                {
                    var pdu = ReadPdu(out byte type);
                    if (pdu == null) break;
                    if (type == 0x01)
                    {
                        association = ParseAssociateRequest(pdu);
                        await provider.OnReceiveAssociationRequestAsync(association);
                    }
                    else if (type == 0x04)
                    {
                        for (int p = 0; p < pdu.Length;)
                        {
                            int len = BE32(pdu, p); byte pc = pdu[p + 4], mch = pdu[p + 5];
                            var buf = (mch & 1) != 0 ? cmd ?? (cmd = new MemoryStream()) : data ?? (data = new MemoryStream());
                            buf.Write(pdu, p + 6, len - 2);
                            p += 4 + len;
                            if ((mch & 2) == 0) continue; // more fragments follow
                            if ((mch & 1) != 0)
                            {
                                command = DicomCodec.Decode(cmd.ToArray(), 0, DicomTransferSyntax.ImplicitVRLittleEndian);
                                cmd = null;
                                if (command.GetSingleValueOrDefault(DicomTag.CommandDataSetType, (ushort)0x0101) != 0x0101) continue;
                            }
                            var bytes = data?.ToArray();
                            data = null;
                            await DispatchAsync(pc, command, bytes);
                        }
                    }
                    else if (type == 0x05) await provider.OnReceiveAssociationReleaseRequestAsync();
                    else if (type == 0x07) { provider.OnReceiveAbort((DicomAbortSource)pdu[2], (DicomAbortReason)pdu[3]); break; }
                    else throw new DicomDataException("Unexpected PDU type " + type);
                }
            }
            catch (Exception e)
            {
                error = e;
                try { WritePdu(0x07, new byte[] { 0, 0, 2, 0 }); } catch (Exception) { }
            }
            finally
            {
                network.Dispose();
                ((IDicomServiceProvider)this).OnConnectionClosed(error);
            }
        }

        async Task DispatchAsync(byte pcId, DicomDataset command, byte[] data)
        {
            var pc = association.PresentationContexts.First(x => x.ID == pcId);
            var ds = data == null ? null : DicomCodec.Decode(data, 0, pc.AcceptedTransferSyntax);
            switch (command.GetSingleValueOrDefault(DicomTag.CommandField, (ushort)0))
            {
                case 0x0030:
                    Send(await ((IDicomCEchoProvider)this).OnCEchoRequestAsync(new DicomCEchoRequest(command) { PresentationContextID = pcId }));
                    break;
                case 0x0001:
                    var store = new DicomCStoreRequest(command, ds) { PresentationContextID = pcId };
                    var storer = (IDicomCStoreProvider)this;
                    DicomCStoreResponse rsp;
                    try { rsp = await storer.OnCStoreRequestAsync(store); }
                    catch (Exception e)
                    {
                        await storer.OnCStoreRequestExceptionAsync(null, e);
                        rsp = new DicomCStoreResponse(store, DicomStatus.ProcessingFailure);
                    }
                    Send(rsp);
                    break;
                case 0x0020:
                    var find = new DicomCFindRequest(command, ds) { PresentationContextID = pcId };
                    var en = ((IDicomCFindProvider)this).OnCFindRequestAsync(find).GetAsyncEnumerator();
                    try { while (await en.MoveNextAsync()) Send(en.Current); }
                    finally { await en.DisposeAsync(); }
                    break;
                case 0x0FFF: break; // C-CANCEL: the responses are already sent
                default: throw new DicomDataException("Unsupported DIMSE command");
            }
        }

        void Send(DicomResponse rsp)
        {
            rsp.Command.AddUShort(DicomTag.CommandDataSetType, (ushort)(rsp.Dataset == null ? 0x0101 : 0x0102));
            var body = DicomCodec.Encode(rsp.Command, false);
            var cmd = new byte[12 + body.Length];
            cmd[4] = 4; // (0000,0000) command group length, UL of 4 bytes
            BitConverter.GetBytes((uint)body.Length).CopyTo(cmd, 8);
            body.CopyTo(cmd, 12);
            var pcId = rsp.Request.PresentationContextID;
            SendPData(pcId, true, cmd);
            if (rsp.Dataset != null)
                SendPData(pcId, false, DicomCodec.Encode(rsp.Dataset, association.PresentationContexts.First(x => x.ID == pcId).AcceptedTransferSyntax));
        }

        // Fragments fit the requestor's maximum PDU length (PDV header: 4 length + 2 bytes).
        void SendPData(byte pcId, bool isCommand, byte[] bytes)
        {
            int max = association.MaxPduLength == 0 ? 1 << 20 : (int)Math.Min(association.MaxPduLength, 1 << 20);
            int chunk = max - 6, off = 0;
            do
            {
                int n = Math.Min(chunk, bytes.Length - off);
                var pdv = new byte[6 + n];
                PutBE32(pdv, 0, n + 2);
                pdv[4] = pcId;
                pdv[5] = (byte)((isCommand ? 1 : 0) | (off + n == bytes.Length ? 2 : 0));
                Buffer.BlockCopy(bytes, off, pdv, 6, n);
                WritePdu(0x04, pdv);
                off += n;
            } while (off < bytes.Length);
        }

        protected Task SendAssociationAcceptAsync(DicomAssociation association)
        {
            var m = new MemoryStream();
            m.Write(new byte[] { 0, 1, 0, 0 }, 0, 4);
            m.Write(AE(association.CalledAE), 0, 16);
            m.Write(AE(association.CallingAE), 0, 16);
            m.Write(new byte[32], 0, 32);
            Item(m, 0x10, Ascii("1.2.840.10008.3.1.1.1"));
            foreach (var pc in association.PresentationContexts)
            {
                var r = pc.Result == DicomPresentationContextResult.Proposed ? DicomPresentationContextResult.RejectNoReason : pc.Result;
                var s = new MemoryStream();
                s.Write(new byte[] { pc.ID, 0, (byte)r, 0 }, 0, 4);
                Item(s, 0x40, Ascii(pc.AcceptedTransferSyntax?.UID.UID ?? pc.Proposed.FirstOrDefault() ?? ""));
                Item(m, 0x21, s.ToArray());
            }
            var u = new MemoryStream();
            var max = new byte[4]; PutBE32(max, 0, (int)OwnMaxPdu);
            Item(u, 0x51, max);
            Item(u, 0x52, Ascii(DicomUID.Implementation.UID));
            Item(u, 0x55, Ascii("FODICOM_STANDIN"));
            Item(m, 0x50, u.ToArray());
            WritePdu(0x02, m.ToArray());
            return Task.CompletedTask;
        }

        protected Task SendAssociationReleaseResponseAsync()
        {
            WritePdu(0x06, new byte[4]);
            return Task.CompletedTask;
        }

        DicomAssociation ParseAssociateRequest(byte[] b)
        {
            var a = new DicomAssociation { CalledAE = Encoding.ASCII.GetString(b, 4, 16).Trim(), CallingAE = Encoding.ASCII.GetString(b, 20, 16).Trim() };
            foreach (var (type, start, len) in Items(b, 68, b.Length))
            {
                if (type == 0x20)
                {
                    DicomPresentationContext pc = null;
                    var subs = Items(b, start + 4, start + len).ToList();
                    foreach (var (st, ss, sl) in subs.Where(x => x.Item1 == 0x30)) pc = new DicomPresentationContext(b[start], new DicomUID(Uid(b, ss, sl)));
                    if (pc == null) continue;
                    foreach (var (st, ss, sl) in subs.Where(x => x.Item1 == 0x40)) pc.Proposed.Add(Uid(b, ss, sl));
                    a.PresentationContexts.Add(pc);
                }
                else if (type == 0x50)
                    foreach (var (st, ss, sl) in Items(b, start, start + len))
                        if (st == 0x51 && sl == 4) a.MaxPduLength = (uint)BE32(b, ss);
            }
            return a;
        }

        // Items and sub-items: type, reserved, 2-byte big-endian length, value.
        static IEnumerable<(byte, int, int)> Items(byte[] b, int p, int end)
        {
            while (p + 4 <= end)
            {
                int len = b[p + 2] << 8 | b[p + 3];
                yield return (b[p], p + 4, len);
                p += 4 + len;
            }
        }

        static string Uid(byte[] b, int start, int len) => Encoding.ASCII.GetString(b, start, len).TrimEnd('\0', ' ');
        static byte[] Ascii(string s) => Encoding.ASCII.GetBytes(s);
        static byte[] AE(string s) => Ascii((s ?? "").PadRight(16).Substring(0, 16));
        static void Item(MemoryStream m, byte type, byte[] value)
        {
            m.WriteByte(type); m.WriteByte(0); m.WriteByte((byte)(value.Length >> 8)); m.WriteByte((byte)value.Length);
            m.Write(value, 0, value.Length);
        }
        static int BE32(byte[] b, int p) => b[p] << 24 | b[p + 1] << 16 | b[p + 2] << 8 | b[p + 3];
        static void PutBE32(byte[] b, int p, int v) { b[p] = (byte)(v >> 24); b[p + 1] = (byte)(v >> 16); b[p + 2] = (byte)(v >> 8); b[p + 3] = (byte)v; }

        void WritePdu(byte type, byte[] body)
        {
            var h = new byte[6 + body.Length];
            h[0] = type;
            PutBE32(h, 2, body.Length);
            body.CopyTo(h, 6);
            stream.Write(h, 0, h.Length);
            stream.Flush();
        }

        // Null at the end of the stream before a new PDU.
        byte[] ReadPdu(out byte type)
        {
            var h = new byte[6];
            type = 0;
            if (!ReadFull(h, true)) return null;
            type = h[0];
            var body = new byte[BE32(h, 2)];
            ReadFull(body, false);
            return body;
        }

        bool ReadFull(byte[] b, bool eofAllowed)
        {
            for (int got = 0; got < b.Length;)
            {
                int n = stream.Read(b, got, b.Length - got);
                if (n == 0)
                {
                    if (eofAllowed && got == 0) return false;
                    throw new EndOfStreamException("Connection closed inside a PDU");
                }
                got += n;
            }
            return true;
        }
    }
}
