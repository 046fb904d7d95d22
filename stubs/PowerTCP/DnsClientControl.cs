// Stands in for the PowerTCP DNS ActiveX control (DnsClientCtrl._DDnsClient), handing the MX lookup
// on to DnsClient. The name server is BELVODEX_DNS ("address" or "address:port", e.g.
// "127.0.0.1:5353") when that environment variable is set, else the system's resolvers.
namespace PowerTCP
{
    using System;
    using System.Linq;
    using System.Net;
    using DnsClient;
    using DnsClient.Protocol;

    public class DnsClientControl : DnsClientCtrl._DDnsClient
    {
        public string HostName { get; set; } = "";

        /// <summary>
        /// Queries HostName's MX records and gives the exchange with the lowest preference, without
        /// the closing dot, or "" when there is none. A failed query throws.
        /// </summary>
        public string MailExchange
        {
            get
            {
                IDnsQueryResponse response = Resolver().Query(HostName, QueryType.MX);
                MxRecord best = response.Answers.MxRecords().OrderBy(mx => mx.Preference).FirstOrDefault();
                return best == null ? "" : best.Exchange.Value.TrimEnd('.');
            }
        }

        public void AboutBox() => throw new NotSupportedException();
        public void Cancel() => throw new NotSupportedException();
        public string get_HostAlias(short Index) => throw new NotSupportedException();
        public string get_MailExchanges(short Index) => throw new NotSupportedException();
        public void Reset() => throw new NotSupportedException();
        public short Query(string RecordName, short RecordType, ref string RecordData) => throw new NotSupportedException();

        private static LookupClient Resolver()
        {
            string server = Environment.GetEnvironmentVariable("BELVODEX_DNS");
            if (string.IsNullOrEmpty(server))
            {
                return new LookupClient();
            }
            server = server.Trim();
            int colon = server.LastIndexOf(':');
            int port = 53;
            if (colon > 0 && (server.IndexOf(':') == colon || server[colon - 1] == ']'))
            {
                port = int.Parse(server.Substring(colon + 1));
                server = server.Substring(0, colon);
            }
            return new LookupClient(new LookupClientOptions(new NameServer(IPAddress.Parse(server.Trim('[', ']')), port)) { UseCache = false });
        }
    }
}
