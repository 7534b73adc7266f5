/*
 * Carries ASCII text over UDP broadcast on one port, using the BaseComm cycle of open, receive
 * thread and write. prf_open binds a listening socket on every interface at pr_port. The base
 * receive thread calls prf_receive, which moves one waiting datagram into a ring buffer as a
 * BroadcastMsg holding the text and the sender's address; each queued message raises onComm, and
 * Read pops it through prf_read. Each write opens a short-lived UdpClient, optionally bound to
 * pr_localAddress on the same port, and sends to pr_broadcastAddress at pr_port.
 */
using System;
using System.Text;
using System.Net;
using System.Net.Sockets;
using System.Net.NetworkInformation;

using DA.Devices.Interfaces;
using DA.Data;

// simple BROADCAST comm

namespace DA.Devices.Controllers {
    // /**
    //  * `BroadcastMsg` class
    //  * manage a broadcast message received from a remote station
    //  */
    public class BroadcastMsg {
        
        /// <summary>
        /// The message text decoded as ASCII, and the sender's IP address as a string.
        /// </summary>
        public string MsgReceived;
        public string RemoteIP;

        public BroadcastMsg(string pMsg, string pRemoteIP) {
            MsgReceived = pMsg;
            RemoteIP = pRemoteIP;
        }

        // empty constructor
        public BroadcastMsg() {
            MsgReceived = null;
            RemoteIP = null;
        }
        
    } //BroadcastMsg

    // /**
    //  * `BroadcastComm` class
    //  */
    public class BroadcastComm : BaseComm {
        

        // Broadcast parameters
        protected int pr_port;
        protected string pr_broadcastAddress;
        // if not null the local address the sends go out from (PAR_LOCALADDRESS)
        protected IPAddress pr_localAddress;
        protected UdpClient pr_client;
        /// <summary>
        /// Queue between the receive thread and Read; its 20 slots hold 19 messages.
        /// </summary>
        protected RingBuffer pr_received;
        

        /// <summary>
        /// Listens on pr_port for the messages of every station, this one's own broadcasts
        /// included; sends bound to a local address (PAR_LOCALADDRESS) share the port.
        /// </summary>
        protected override bool prf_open() {
            try {
                pr_client = new UdpClient();
                // ReuseAddress is set before Bind so that the send socket in prf_write can bind
                // the same port.
                pr_client.Client.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, true);
                pr_client.Client.Bind(new IPEndPoint(IPAddress.Any, pr_port));
                pr_client.EnableBroadcast = true;
            } catch (Exception e) {
                addTrace(ICommTrace.TRC_ERROR_LEVEL_2, "prf_open", e.Message);
                // On failure the client is left null and Open leaves the link closed.
                pr_client = null;
                return false;
            }
            // Messages left over from an earlier session are discarded.
            pr_received.Reset();
            return true;
        }

        /// <summary>
        /// Queues one waiting message as a BroadcastMsg without blocking, so each onComm has one
        /// to Read; returns 1, -2 when none waits, -1 on a socket error.
        /// </summary>
        protected override int prf_receive() {
            try {
                // Checking Available keeps Receive from blocking; returning -2 makes the receive
                // loop do nothing in this pass.
                if (pr_client.Available <= 0) {
                    return -2;
                }
                IPEndPoint lRemote = new IPEndPoint(IPAddress.Any, 0);
                // Takes one datagram per call, and the base loop makes one call per pass after a
                // 500 ms sleep, so at most two messages a second leave the socket.
                byte[] lBytes = pr_client.Receive(ref lRemote);
                // When all 19 slots are full, the datagram is already off the socket, so it is
                // lost and no onComm is raised.
                if (!pr_received.Write(new BroadcastMsg(Encoding.ASCII.GetString(lBytes), lRemote.Address.ToString()))) {
                    addTrace(ICommTrace.TRC_ERROR_LEVEL_2, "prf_receive", "buffer full - dropped");
                    return -2;
                }
            } catch (Exception e) {
                addTrace(ICommTrace.TRC_ERROR_LEVEL_2, "prf_receive", e.Message);
                // Returning -1 makes the receive loop close the link and raise onCommError.
                return -1;
            }
            return 1;
        }

        protected override bool prf_setParameter(ICommParameter pParameter, object pData, bool pTemporary) {
            switch(pParameter) {
            case ICommParameter.PAR_PORT:
                // Convert.ToInt32 throws for values it can't convert. A new port applies to sends
                // at once and to listening at the next prf_open.
                pr_port = Convert.ToInt32(pData);
                return true;
            case ICommParameter.PAR_RXTOUT:
                pr_tout = Convert.ToInt32(pData);
                return true;
            case ICommParameter.PAR_RESETERRORS:
                pr_resetOnErrorCount = Convert.ToInt32(pData);
                return true;
            case ICommParameter.PAR_LOCALADDRESS:
                // Must be an IPAddress or null; with null, sends go out from a socket with no
                // local bind.
                pr_localAddress = (IPAddress)pData;
                return true;
            default:
                return false;
            }
        }

        protected override void prs_close() {
            if (pr_client !=null)
              pr_client.Close();
        }
        
        protected override void prs_threadInit() {
        }
        
        protected override object prf_read() {
            // Null when no message is queued.
            return pr_received.Read();
        }

        protected override bool prf_isParameter(ICommParameter pParameter) {
            switch(pParameter) {
            case ICommParameter.PAR_PORT:
            case ICommParameter.PAR_RXTOUT:
            case ICommParameter.PAR_RESETERRORS:
                return true;
            default:
                return false;
            }
        }
        
        protected override void prs_copy(IDataComm pStdDataComm) {
        }
        
        protected override IDataComm prf_newDataComm() {
            return null;
        }

        protected override string prf_write(object pTxCommand) {
            UdpClient udpc = null;
            byte[] SendBytes = null;
            addTrace(ICommTrace.TRC_DEBUG_LEVEL_7, "prf_write", "start");

            try {
                // Without a local address, the system picks an ephemeral source port when the
                // socket sends.
                if (pr_localAddress==null) {
                    udpc = new UdpClient();
                } else {
                    // Binds the sending socket locally to pr_localAddress on pr_port.
                    // Shares pr_port with the listening socket of prf_open.
                    udpc = new UdpClient();
                    udpc.Client.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, true);
                    udpc.Client.Bind(new IPEndPoint(pr_localAddress, pr_port));
                }
            } catch (SocketException e) {
                return e.Message;
            } catch (Exception e)  {
                return e.Message;
            }
            addTrace(ICommTrace.TRC_DEBUG_LEVEL_7, "prf_write", "socket created");
            int sent = 0;
            try  {
                udpc.EnableBroadcast = true;
                addTrace(ICommTrace.TRC_DEBUG_LEVEL_7, "prf_write", "socket broadcast");
                // A command that isn't a string throws here; like a send failure, the error text
                // is returned, and the base Write passes it to commError.
                SendBytes = Encoding.ASCII.GetBytes((string)pTxCommand);
                addTrace(ICommTrace.TRC_DEBUG_LEVEL_7, "prf_write", "msg encoded");
                sent = udpc.Send(SendBytes, SendBytes.Length, pr_broadcastAddress, pr_port);
                addTrace(ICommTrace.TRC_DEBUG_LEVEL_7, "prf_write", "msg sent");
            } catch (Exception e) {
                udpc.Close();
                addTrace(ICommTrace.TRC_ERROR_LEVEL_2, "prf_write", "sending error");
                return e.Message;
            }
            udpc.Close();
            string lErr;
            // A short send is reported in the form "Write: 3 sent on 5".
            if (sent != SendBytes.Length)
            {
                addTrace(ICommTrace.TRC_ERROR_LEVEL_2, "prf_write", "not sent: "+SendBytes);
                lErr = "Write: "+sent+" sent on "+SendBytes.Length;
            }
            else
            {
                lErr = null;
                addTrace(ICommTrace.TRC_WRITE_LEVEL_6, "prf_write", "sent: "+SendBytes);
            }
            addTrace(ICommTrace.TRC_DEBUG_LEVEL_7, "prf_write", "end");
            return lErr;
        }
        
        protected override IComm prf_newComm() {
            return new BroadcastComm();
        }


        public BroadcastComm() {
            pr_client = null;
            pr_received = new RingBuffer(20);
            
            // The default port, used both for listening and for sending.
            pr_port = 51024;
            // BROADCAST_ADDRESS, when set, points the sends elsewhere (127.0.0.1 for runs and tests on this machine).
            pr_broadcastAddress = Environment.GetEnvironmentVariable("BROADCAST_ADDRESS") ?? "255.255.255.255";
            pr_localAddress = null;
        }
    } //BroadcastComm
} //DA.Devices.Controllers
