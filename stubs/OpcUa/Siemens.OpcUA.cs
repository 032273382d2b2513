// Stands in for the OPC UA client helper (namespace Siemens.OpcUA): discovery, connect and browse of a server serving the process-data file.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Security.Cryptography.X509Certificates;
using Opc.Ua;
using ProcessData;

namespace Siemens.OpcUA
{
    public delegate void CertificateEventHandler(CertificateValidator validator, CertificateValidationEventArgs e);

    public class Subscription { }

    /// <summary>Any opc.tcp address leads to the one server; its name is the process-data file's name.</summary>
    public class Discovery
    {
        internal static ApplicationDescription Describe(Uri discoveryUrl)
        {
            ProcessDataFile.CheckReachable();
            if (discoveryUrl.Scheme != "opc.tcp") throw new ArgumentException("Not an opc.tcp address: " + discoveryUrl);
            return new ApplicationDescription
            {
                ApplicationName = new LocalizedText { Text = Path.GetFileNameWithoutExtension(ProcessDataFile.FilePath) },
                DiscoveryUrls = new List<string> { discoveryUrl.ToString() }
            };
        }

        public void FindServers(Uri discoveryUrl, ref ApplicationDescriptionCollection servers)
        {
            servers = new ApplicationDescriptionCollection { Describe(discoveryUrl) };
        }

        public void GetEndpoints(Uri discoveryUrl, ref EndpointDescriptionCollection endpoints)
        {
            endpoints = new EndpointDescriptionCollection
            {
                new EndpointDescription
                {
                    EndpointUrl = discoveryUrl.ToString(),
                    Server = Describe(discoveryUrl),
                    SecurityMode = MessageSecurityMode.None,
                    SecurityPolicyUri = "http://opcfoundation.org/UA/SecurityPolicy#None"
                }
            };
        }
    }

    /// <summary>The Objects folder holds one variable per tag of the process-data file.</summary>
    public class Server
    {
        private bool blnConnected;

        public event CertificateEventHandler CertificateEvent;

        public void Connect(string endpointUrl)
        {
            Discovery.Describe(new Uri(endpointUrl));
            var objArgs = new CertificateValidationEventArgs(new X509Certificate2(Convert.FromBase64String(strServerCertificate)));
            if (CertificateEvent != null) CertificateEvent(new CertificateValidator(), objArgs);
            if (!objArgs.Accept) throw new Exception("BadCertificateUntrusted");
            blnConnected = true;
        }

        // The server's self-signed application certificate (CN=ProcessData, RSA 2048), which no client trusts.
        private const string strServerCertificate = "MIIDDzCCAfegAwIBAgIUWL5hWlVn/inWOTdEBkljtpXw6eIwDQYJKoZIhvcNAQELBQAwFjEUMBIGA1UEAwwLUHJvY2Vzc0RhdGEwIBcNMjYxMjE3MDQyNDQwWhgPMjEyNjExMjMwNDI0NDBaMBYxFDASBgNVBAMMC1Byb2Nlc3NEYXRhMIIBIjANBgkqhkiG9w0BAQEFAAOCAQ8AMIIBCgKCAQEAuJxtS5JHJ63Bhl/24UT3lKxr5dwtH8GFuugcbjFsqj4xPfcFeH213iGln2Dihwt5+Wg25uz5IeZe3kdgyWCKZNKG7nk44NAdEkaMgA7juGfLsp5Vk/cFZtioXJtTsEgtMw5tIVa1xMhD92BTgb0IMc+pqdbAborisj8v56NyK7OY7uyJRS6hB7CbXGVbpbsUZSOnAYsFNJsChC/43R2ifle0ADd+h+MaCIEmFk84X2RqIvpe4nB5BTgkw3NrQ/wvEvPVcs+E/SKshNCKodgRDANHxd52rW+nvea6tde4lUhj5Up2CNwl10yklnNANF+k4FAKCKfLztWuoZtL9qyZFQIDAQABo1MwUTAdBgNVHQ4EFgQUQjMnD0pKGJ+V6Bt+c5xF+hQWGpMwHwYDVR0jBBgwFoAUQjMnD0pKGJ+V6Bt+c5xF+hQWGpMwDwYDVR0TAQH/BAUwAwEB/zANBgkqhkiG9w0BAQsFAAOCAQEAV8lXjsIuoK0zJ9f7HKplf8XJIgK+env0p0HjEfHnsWmODzmmi8/UqHZTlGWrr6fb48ISjFKauW3pTRsPpcbDLhTij7WTdV2y6+wDO8mmzQ7cANXhKRs8yp9OCHVSuPMzGfAEWr3sw5c3kehImj9aVCAbZlMcqDJcMVVzt0HDfbzcHiKBIejpchNDdy5mO+uxX63f2iP2BeBGmpL7x6ohNaUdZJ9dGAdzqBWrSOa6w8HOPOZU8hXaFeBh4hfGqt7kKMuEpMHp2iIrjvjLT+rvbj4e2SEnddFdZeVzUuuZkKucs40odWGTwpR30R8LOPYr26j9VMM4GS95TiADrIAIXQ==";

        public void Disconnect() { blnConnected = false; }

        public void Browse(NodeId nodeToBrowse, ref ReferenceDescriptionCollection references)
        {
            if (!blnConnected) throw new InvalidOperationException("The server is not connected.");
            references = new ReferenceDescriptionCollection();
            // Only the Objects folder has children here, and it holds nothing but the tags; any
            // other node gives an empty list. An OPC UA server's address space also has the Server
            // object under Objects, and its other nodes have references of their own.
            if (nodeToBrowse != new NodeId(Objects.ObjectsFolder, 0)) return;
            references.AddRange(ProcessDataFile.Tags().Select(t => new ReferenceDescription
            {
                ReferenceTypeId = ReferenceTypes.Organizes,
                NodeId = new NodeId(t, 1),
                BrowseName = new QualifiedName { Name = t },
                NodeClass = NodeClass.Variable
            }));
        }

        public Subscription AddSubscription(int publishingInterval)
        {
            if (!blnConnected) throw new InvalidOperationException("The server is not connected.");
            return new Subscription();
        }
    }
}
