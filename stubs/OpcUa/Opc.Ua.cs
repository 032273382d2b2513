// Stands in for the OPC UA stack types (namespaces Opc.Ua and Opc.Ua.Client) that the OPC UA screen names.
using System;
using System.Collections.Generic;
using System.Security.Cryptography.X509Certificates;

namespace Opc.Ua
{
    public static class Objects { public const uint ObjectsFolder = 85; }
    public static class ObjectTypes { public static readonly NodeId FolderType = new NodeId(61u, 0); }
    public static class ReferenceTypes
    {
        public static readonly NodeId HasProperty = new NodeId(46u, 0);
        internal static readonly NodeId Organizes = new NodeId(35u, 0);
    }

    public enum NodeClass { Unspecified = 0, Object = 1, Variable = 2, Method = 4, ObjectType = 8, VariableType = 16, ReferenceType = 32, DataType = 64, View = 128 }
    public enum MessageSecurityMode { Invalid = 0, None = 1, Sign = 2, SignAndEncrypt = 3 }

    /// <summary>A numeric or a string identifier in a namespace.</summary>
    public class NodeId
    {
        internal readonly object objIdentifier;
        internal readonly ushort intNamespace;

        public NodeId(uint value, ushort namespaceIndex) { objIdentifier = value; intNamespace = namespaceIndex; }
        internal NodeId(string value, ushort namespaceIndex) { objIdentifier = value; intNamespace = namespaceIndex; }

        public static bool operator ==(NodeId a, NodeId b) { return Equals(a, b); }
        public static bool operator !=(NodeId a, NodeId b) { return !Equals(a, b); }
        public static implicit operator ExpandedNodeId(NodeId value) { return value == null ? null : new ExpandedNodeId(value); }
        public override bool Equals(object obj) { var n = obj as NodeId; return n != null && n.intNamespace == intNamespace && n.objIdentifier.Equals(objIdentifier); }
        public override int GetHashCode() { return objIdentifier.GetHashCode() ^ intNamespace; }
        /// <summary>
        /// Namespace 0 is written with its ns=0 prefix here. The OPC UA string form, which the
        /// stack's NodeId follows, leaves out the ns= part for namespace 0 (i=85).
        /// </summary>
        public override string ToString() { return "ns=" + intNamespace + (objIdentifier is string ? ";s=" : ";i=") + objIdentifier; }
    }

    public class ExpandedNodeId
    {
        internal readonly NodeId objNodeId;
        internal ExpandedNodeId(NodeId nodeId) { objNodeId = nodeId; }
        /// <summary>
        /// The namespace table is ignored and the wrapped node id is handed back unchanged, whereas
        /// the stack uses the table to turn a namespace URI into a namespace index.
        /// </summary>
        public static NodeId ToNodeId(ExpandedNodeId nodeId, object namespaceTable) { return nodeId == null ? null : nodeId.objNodeId; }
        public static explicit operator NodeId(ExpandedNodeId value) { return ToNodeId(value, null); }
        public override string ToString() { return objNodeId.ToString(); }
    }

    public class QualifiedName { public string Name { get; set; } }
    public class LocalizedText { public string Text { get; set; } }

    public class ReferenceDescription
    {
        public NodeId ReferenceTypeId { get; set; }
        public ExpandedNodeId NodeId { get; set; }
        public QualifiedName BrowseName { get; set; }
        public NodeClass NodeClass { get; set; }
        public ExpandedNodeId TypeDefinition { get; set; }
    }

    public class ReferenceDescriptionCollection : List<ReferenceDescription> { }

    public class ApplicationDescription
    {
        public LocalizedText ApplicationName { get; set; }
        public List<string> DiscoveryUrls { get; set; }
    }

    public class ApplicationDescriptionCollection : List<ApplicationDescription> { }

    public class EndpointDescription
    {
        public string EndpointUrl { get; set; }
        public ApplicationDescription Server { get; set; }
        public MessageSecurityMode SecurityMode { get; set; }
        public string SecurityPolicyUri { get; set; }
    }

    public class EndpointDescriptionCollection : List<EndpointDescription> { }

    public class CertificateValidator { }

    /// <summary>A certificate that failed validation (the server's own), which the handler may accept.</summary>
    public class CertificateValidationEventArgs : EventArgs
    {
        internal CertificateValidationEventArgs(X509Certificate2 certificate) { Certificate = certificate; }
        public bool Accept { get; set; }
        public X509Certificate2 Certificate { get; private set; }
    }

    public class DataValue { public object Value { get; set; } }
}

namespace Opc.Ua.Client
{
    public class Subscription { }
    public class Browser { }
}
