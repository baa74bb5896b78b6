// Stand-in for the SMS ActiveX control and the GSM terminal behind it: a device, and a COM
// control that cannot run here. The program's AxCSMSOCX creates it with CreateObject from the
// control's ProgID. It reads the config file given to Connect, keeps the connection, a message
// queue and the phonebook memories in memory, answers the data window like a terminal in command
// mode, delivers the messages stored beside the config file (messages.txt) and writes what it
// does to the log file given to Connect. Its events are raised on the caller's thread.
using System;
using System.Collections.Generic;
using System.IO;
using System.Runtime.InteropServices;
using System.Text;
using System.Text.RegularExpressions;
using WirelessDevStudioDemo;

namespace SMSControlStandIn
{
    [ProgId("WirelessDevStudioDemo.CSMSOCX")]
    public class SMSControl : CSMSOCX
    {
        // What this stand-in carries out, as frmSend tests the bits: status report (1), flash (2),
        // UCS2 (8) and alphanumeric sender (32); a numeric sender it does not take.
        private const int Features = 0x01 | 0x02 | 0x08 | 0x20;
        private const int ErrNotConnected = -1, ErrBadArgument = -2, ErrBadConfig = -3, ErrNoSlot = -4;

        // GSM 03.38 default alphabet: the character at index n has code n (27, the escape code,
        // holds a placeholder); the extension characters follow the escape code.
        private const string Gsm = "@£$¥èéùìòÇ\nØø\rÅåΔ_ΦΓΛΩΠΨΣΘΞ\u001bÆæßÉ !\"#¤%&'()*+,-./0123456789:;<=>?"
            + "¡ABCDEFGHIJKLMNOPQRSTUVWXYZÄÖÑÜ§¿abcdefghijklmnopqrstuvwxyzäöñüà";
        private const string GsmExtCodes = "\u000a\u0014\u0028\u0029\u002f\u003c\u003d\u003e\u0040\u0065";
        private const string GsmExtChars = "\f^{}\\[~]|€";

        private class Message
        {
            public string Text, Sender;
            public string[] Recipients;
            public bool Flash, Report;
        }

        private Dictionary<string, string> config;
        private string logFile;
        private bool connected;
        private int lastBatch, lastMsg;
        private readonly List<Message> queue = new List<Message>();
        private readonly Dictionary<string, string[,]> phonebook = new Dictionary<string, string[,]>
        {
            { "SM", NewMemory(10) },
            { "ME", NewMemory(20) },
        };
        private readonly StringBuilder modemOut = new StringBuilder();
        private string modemLine = "";

        public event _ISMSOCXEvents_EventQueuedEventHandler EventQueued;
        public event _ISMSOCXEvents_AsyncErrorEventHandler AsyncError;
        public event _ISMSOCXEvents_DataArrivalEventHandler DataArrival;
        public event _ISMSOCXEvents_HangedUpEventHandler HangedUp;
        public event _ISMSOCXEvents_CallWaitingEventHandler CallWaiting;
        public event _ISMSOCXEvents_CallEventHandler Call;
        public event _ISMSOCXEvents_ClipEventHandler Clip;
        public event _ISMSOCXEvents_SendErrorEventHandler SendError;
        public event _ISMSOCXEvents_SentEventHandler Sent;
        public event _ISMSOCXEvents_ReportEventHandler Report;
        public event _ISMSOCXEvents_ReceiveHexEventHandler ReceiveHex;
        public event _ISMSOCXEvents_ReceiveEventHandler Receive;

        public void Connect(string cfgData, string logFile, int verbose_level)
        {
            var cfg = new Dictionary<string, string>();
            foreach (string raw in File.ReadAllLines(cfgData))
            {
                string line = raw.Trim();
                int eq = line.IndexOf('=');
                if (line.StartsWith("#") || eq < 0)
                    continue;
                string value = line.Substring(eq + 1).Trim();
                if (value.StartsWith("\""))
                    value = value.Substring(1, value.IndexOf('"', 1) - 1);
                else if (value.IndexOf('#') >= 0)
                    value = value.Substring(0, value.IndexOf('#')).Trim();
                cfg[line.Substring(0, eq).Trim()] = value;
            }
            if (Setting(cfg, "device") == "")
                throw Error(ErrBadConfig, "No device in " + cfgData);
            config = cfg;
            this.logFile = logFile;
            connected = true;
            Log("Connected to " + cfg["device"]);
            DeliverStored(System.IO.Path.Combine(System.IO.Path.GetDirectoryName(System.IO.Path.GetFullPath(cfgData)), "messages.txt"));
        }

        public void Disconnect(int mode)
        {
            Require();
            connected = false;
            Log("Disconnected");
        }

        public int Send(string Msg, string Address, string Sender, string SendDate, bool flash, bool request_report, out int Count, out int Timestamp, bool allow_long_message)
        {
            Require();
            return Deliver(new[] { TextMessage(Msg, Address, Sender, flash, request_report) }, out Count, out Timestamp);
        }

        public int SendHex(string HexMessage, out int Count, out int Timestamp)
        {
            Require();
            return Deliver(new[] { ParseSubmit(HexMessage) }, out Count, out Timestamp);
        }

        public string Memories()
        {
            Require();
            // The memory list is fixed here, with 10 slots in SM and 20 in ME as created above. A
            // real terminal reports whatever memories and sizes its own SIM and phone have.
            return "\"SM\",\"ME\"";
        }

        public void Entries(string Memory, out int Used, out int Total)
        {
            string[,] book = Book(Memory);
            Total = book.GetLength(0);
            Used = 0;
            for (int i = 0; i < Total; i++)
                if (book[i, 0] != "" || book[i, 1] != "")
                    Used++;
        }

        public void ReadEntry(string Memory, int Index, ref string Name, ref string Address)
        {
            string[,] book = Slot(Memory, Index);
            Name = book[Index - 1, 0];
            Address = book[Index - 1, 1];
        }

        public void WriteEntry(string Memory, int Index, string Name, string Address)
        {
            string[,] book = Slot(Memory, Index);
            book[Index - 1, 0] = Name;
            book[Index - 1, 1] = Address;
            Log("Phonebook " + Memory + " " + Index + ": '" + Name + "', '" + Address + "'");
        }

        public string Path()
        {
            return typeof(SMSControl).Assembly.Location;
        }

        public int SupportedFeatures()
        {
            Require();
            return Features;
        }

        public int AddMessage(string Msg, string Address, string Sender, string SendDate, bool flash, bool request_report, bool allow_long_message)
        {
            Require();
            return Enqueue(TextMessage(Msg, Address, Sender, flash, request_report));
        }

        public int AddMessageHex(string HexMessage)
        {
            Require();
            return Enqueue(ParseSubmit(HexMessage));
        }

        public void ClearQueue()
        {
            Require();
            queue.Clear();
            Log("Queue cleared");
        }

        public int FlushQueue(out int Count, out int Timestamp)
        {
            Require();
            int batch = Deliver(queue, out Count, out Timestamp);
            queue.Clear();
            return batch;
        }

        /// <summary>
        /// The terminal in command mode: each character is echoed, and each line ended by a
        /// carriage return is answered with OK when it is an AT command and ERROR otherwise.
        /// </summary>
        public void ModemWrite(string Data)
        {
            Require();
            foreach (char c in Data)
            {
                modemOut.Append(c);
                if (c == '\r')
                {
                    Log("Modem command: " + modemLine);
                    // Any line starting with AT gets a bare OK here, even an unknown command or a
                    // query. A real GSM terminal answers an unsupported command with ERROR, and a
                    // query such as AT+CGMI with information text before OK.
                    modemOut.Append(modemLine.StartsWith("AT", StringComparison.OrdinalIgnoreCase) ? "\r\nOK\r\n" : "\r\nERROR\r\n");
                    modemLine = "";
                }
                else if (c == '\b')
                    modemLine = modemLine.Substring(0, Math.Max(0, modemLine.Length - 1));
                else
                    modemLine += c;
            }
            DataArrival?.Invoke();
        }

        public string ModemRead(int nBytes, int Timeout)
        {
            Require();
            int n = Math.Min(nBytes, modemOut.Length);
            string data = modemOut.ToString(0, n);
            modemOut.Remove(0, n);
            return data;
        }

        private static string[,] NewMemory(int slots)
        {
            string[,] book = new string[slots, 2];
            for (int i = 0; i < slots; i++)
                book[i, 0] = book[i, 1] = "";
            return book;
        }

        private static string Setting(Dictionary<string, string> cfg, string key)
        {
            string value;
            return cfg.TryGetValue(key, out value) ? value : "";
        }

        private static COMException Error(int hresult, string message)
        {
            return new COMException(message, hresult);
        }

        private static int Now()
        {
            return (int)(DateTime.UtcNow - new DateTime(1970, 1, 1)).TotalSeconds;
        }

        private static string Hex(int value)
        {
            return (value & 0xFF).ToString("X2");
        }

        private void Require()
        {
            if (!connected)
                throw Error(ErrNotConnected, "Terminal not connected");
        }

        private string[,] Book(string memory)
        {
            Require();
            if (!phonebook.ContainsKey(memory))
                throw Error(ErrBadArgument, "Unknown memory " + memory);
            return phonebook[memory];
        }

        private string[,] Slot(string memory, int index)
        {
            string[,] book = Book(memory);
            if (index < 1 || index > book.GetLength(0))
                throw Error(ErrNoSlot, "No slot " + index + " in memory " + memory);
            return book;
        }

        private void Log(string line)
        {
            if (!string.IsNullOrEmpty(logFile))
                File.AppendAllText(logFile, DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss ") + line + Environment.NewLine);
        }

        private static Message TextMessage(string text, string address, string sender, bool flash, bool report)
        {
            return new Message { Text = text, Sender = sender, Recipients = address.Split('/'), Flash = flash, Report = report };
        }

        private int Enqueue(Message m)
        {
            queue.Add(m);
            Log("Queued message " + queue.Count + " to " + string.Join("/", m.Recipients) + ": " + m.Text);
            return queue.Count;
        }

        /// <summary>
        /// Sends the messages as one batch: each recipient that is a phone number gets a Sent
        /// event (and a Report when one was asked), any other a SendError. Count is the number
        /// of recipients.
        /// </summary>
        private int Deliver(IEnumerable<Message> messages, out int count, out int timestamp)
        {
            int batch = ++lastBatch;
            count = 0;
            timestamp = Now();
            foreach (Message m in messages)
                foreach (string recipient in m.Recipients)
                {
                    count++;
                    int id = ++lastMsg, now = Now();
                    if (!Regex.IsMatch(recipient, @"^\+?[0-9]+$"))
                    {
                        Log("Send error, batch " + batch + " message " + id + " to '" + recipient + "': not a phone number");
                        SendError?.Invoke(1, now, batch, id, recipient, "Not a phone number");
                        continue;
                    }
                    Log("Sent batch " + batch + " message " + id + " to " + recipient
                        + (string.IsNullOrEmpty(m.Sender) ? "" : " from " + m.Sender)
                        + (m.Flash ? " (flash)" : "") + (m.Report ? " (report requested)" : "") + ": " + m.Text);
                    // Each recipient that is a phone number counts as sent at once: both
                    // reliability flags are true, the SMSC timestamp is the local clock, and the
                    // message ID doubles as the message reference. When a report was asked, Report
                    // follows straight away with status 0. On a real network the status report
                    // arrives later from the service centre.
                    Sent?.Invoke(now, batch, id, recipient, true, now, true, id);
                    if (m.Report)
                    {
                        Log("Delivered message " + id + " to " + recipient);
                        Report?.Invoke(0, 0, id, recipient, now, now, "");
                    }
                }
            return batch;
        }

        /// <summary>
        /// Reads a SUBMIT PDU as HexCoding.sms_serialize writes it: the type byte, then the fields
        /// in the order sms_deserialize reads them.
        /// </summary>
        private static Message ParseSubmit(string hex)
        {
            int pos = 0;
            Func<int> next = () => { pos += 2; return Convert.ToInt32(hex.Substring(pos - 2, 2), 16); };
            Func<string> address = () =>
            {
                int ton = next(), npi = next(), length = next();
                var value = new StringBuilder(ton == 0x10 ? "+" : "");
                for (int i = 0; i < length; i++)
                    value.Append((char)next());
                return value.ToString();
            };
            try
            {
                if ((next() & 0x7F) != 3)
                    throw Error(ErrBadArgument, "Not a SUBMIT PDU");
                Message m = new Message();
                int flags = next();
                if ((flags & 0x80) != 0 && (next() & 1) != 0)
                    next();
                pos += 8;
                m.Sender = address();
                pos += 14;
                m.Recipients = new string[next() * 256 + next()];
                for (int i = 0; i < m.Recipients.Length; i++)
                    m.Recipients[i] = address();
                pos += 8;
                int skip = next() == 0 ? 8 : 14;
                pos += skip;
                skip = next() * 2;
                pos += skip;
                next();
                int group = next(), alphabet = next();
                next();
                int msgClass = next();
                pos += 4;
                int length = next() * 256 + next();
                var text = new StringBuilder();
                for (int i = 0; i < length; i++)
                {
                    int code = next();
                    if (alphabet == 2)
                    {
                        text.Append((char)(next() * 256 + code));
                        i++;
                    }
                    else if (alphabet == 1)
                        text.Append((char)code);
                    else if (code == 27 && i + 1 < length)
                    {
                        int k = GsmExtCodes.IndexOf((char)next());
                        text.Append(k < 0 ? ' ' : GsmExtChars[k]);
                        i++;
                    }
                    else
                        text.Append(Gsm[code & 0x7F]);
                }
                if (pos != hex.Length)
                    throw Error(ErrBadArgument, "Extra data after the SUBMIT PDU");
                m.Text = text.ToString();
                m.Flash = group == 4 && msgClass == 1;
                m.Report = (flags & 0x20) != 0;
                return m;
            }
            catch (ArgumentException)
            {
                throw Error(ErrBadArgument, "Malformed SUBMIT PDU");
            }
        }

        /// <summary>
        /// A DELIVER PDU that HexCoding.sms_deserialize reads: UCS2 when the text needs it, else
        /// 8-bit data.
        /// </summary>
        private static string DeliverPdu(string sender, string text, DateTime time)
        {
            bool ucs2 = false;
            foreach (char c in text)
                ucs2 |= c > 255;
            string number = sender.TrimStart('+');
            var pdu = new StringBuilder("0100" + Hex(sender.StartsWith("+") ? 0x10 : 0) + "01" + Hex(number.Length));
            foreach (char c in number)
                pdu.Append(Hex(c));
            pdu.Append("00000000");
            foreach (int v in new[] { time.Day, time.Month, time.Year % 100, time.Hour, time.Minute, time.Second, 0 })
                pdu.Append(Hex(v));
            pdu.Append("000000" + (ucs2 ? "02" : "01") + "00000000");
            int length = ucs2 ? text.Length * 2 : text.Length;
            pdu.Append(Hex(length >> 8) + Hex(length));
            foreach (char c in text)
                pdu.Append(ucs2 ? Hex(c) + Hex(c >> 8) : Hex(c));
            return pdu.ToString();
        }

        /// <summary>
        /// Delivers the messages stored in the terminal (lines "memory,sender,text") from the
        /// memory named by read_messages_on_startup ("MT" is both), and removes them as the
        /// delete settings say.
        /// </summary>
        private void DeliverStored(string store)
        {
            if (!File.Exists(store))
                return;
            string memory = Setting(config, "read_messages_on_startup");
            var kept = new List<string>();
            foreach (string line in File.ReadAllLines(store))
            {
                string[] f = line.Split(new[] { ',' }, 3);
                bool read = f.Length == 3 && memory != "" && (memory == f[0] || memory == "MT" && (f[0] == "SM" || f[0] == "ME"));
                if (read)
                {
                    Log("Received from " + f[1] + ": " + f[2]);
                    Receive?.Invoke(f[1], f[2], Now(), "", 1, 1, 0);
                    ReceiveHex?.Invoke(DeliverPdu(f[1], f[2], DateTime.Now), "");
                }
                if (Setting(config, "delete_messages_on_startup") != "1" && !(read && Setting(config, "delete_messages_on_arrival") == "1"))
                    kept.Add(line);
            }
            File.WriteAllLines(store, kept.ToArray());
        }
    }
}
