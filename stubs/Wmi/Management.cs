// Stand-in for WMI (System.Management), which Mono lacks: only the members that 001's generated
// wrappers use. It serves the namespace root\MicrosoftPointOfService, whose POSDevice instances are
// the devices of the POS stand-in's configuration (POS_CONFIG). It reads, and writes nothing back.
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using Microsoft.PointOfService;

namespace System.Management
{
    public class ObjectGetOptions { }
    public class PutOptions { }
    public class InvokeMethodOptions { }

    public class EnumerationOptions
    {
        public bool EnsureLocatable { get; set; }
    }

    public class SelectQuery
    {
        /// <summary>
        /// The selected properties are dropped here, unlike System.Management, which keeps them in
        /// SelectedProperties.
        /// </summary>
        public SelectQuery(string className, string condition, string[] selectedProperties)
        {
            ClassName = className;
            Condition = condition;
        }

        internal string ClassName { get; }
        internal string Condition { get; }
    }

    /// <summary>A WMI path: namespace, class and, for an instance, its keys.</summary>
    public class ManagementPath
    {
        private readonly string text;

        public ManagementPath()
        {
        }

        /// <summary>A path such as ROOT\MicrosoftPointOfService:POSDevice.Path="A",SoName="B",Type="C".</summary>
        public ManagementPath(string path)
        {
            text = path;
            // Only the namespace and class are split out, so a server prefix stays inside
            // NamespacePath and the keys survive only in the text given back by ToString:
            // \\HOST\ROOT\MicrosoftPointOfService:POSDevice.Path="A" gives NamespacePath
            // \\HOST\ROOT\MicrosoftPointOfService and ClassName POSDevice, whereas
            // System.Management splits out Server and the keys.
            int colon = path.IndexOf(':');
            NamespacePath = colon < 0 ? "" : path.Substring(0, colon);
            ClassName = path.Substring(colon + 1).Split('.')[0];
        }

        public string NamespacePath { get; set; }
        public string ClassName { get; set; }

        public override string ToString()
        {
            return text ?? NamespacePath + ":" + ClassName;
        }
    }

    public class ManagementScope
    {
        public ManagementScope()
        {
            Path = new ManagementPath();
        }

        public ManagementScope(string path)
        {
            Path = new ManagementPath { NamespacePath = path };
        }

        public ManagementPath Path { get; set; }

        /// <summary>The namespace is served in this process, so there is nothing to connect to.</summary>
        public void Connect()
        {
        }

        /// <summary>
        /// The instances of a class that meet a condition. Only the query that the wrappers make
        /// for 001 is answered: every POSDevice (an empty condition).
        /// </summary>
        internal ManagementObjectCollection Query(string className, string condition)
        {
            if (!string.Equals(className, "POSDevice", StringComparison.OrdinalIgnoreCase) || !string.IsNullOrEmpty(condition))
                throw new NotSupportedException("The WMI stand-in answers only a query for every POSDevice.");
            return new ManagementObjectCollection(DeviceInfo.Configured().Select(device =>
            {
                var instance = new ManagementObject(this, new ManagementPath(
                    $"\\\\{Environment.MachineName}\\ROOT\\MicrosoftPointOfService:POSDevice.Path=\"{device.Path}\",SoName=\"{device.ServiceObjectName}\",Type=\"{device.Type}\""), null);
                instance["__CLASS"] = "POSDevice";
                instance["Type"] = device.Type;
                instance["SoName"] = device.ServiceObjectName;
                instance["Path"] = device.Path;
                instance["Enabled"] = device.Enabled;
                return instance;
            }).ToList());
        }
    }

    public class ManagementBaseObject
    {
        private readonly Dictionary<string, object> properties = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);

        /// <summary>A property's value, null where it has none.</summary>
        public object this[string propertyName]
        {
            // An unknown name gives null here, whereas System.Management throws a
            // ManagementException for a property that the class does not define.
            get { return properties.TryGetValue(propertyName, out object value) ? value : null; }
            set { properties[propertyName] = value; }
        }

        public ManagementPath ClassPath => new ManagementPath { ClassName = (string)this["__CLASS"] };
    }

    public class ManagementObject : ManagementBaseObject
    {
        public ManagementObject(ManagementScope scope, ManagementPath path, ObjectGetOptions options)
        {
            Scope = scope;
            Path = path;
        }

        public ManagementScope Scope { get; set; }
        public ManagementPath Path { get; set; }

        /// <summary>
        /// Writing and method calls all throw NotSupportedException in this stub, where
        /// System.Management would commit the change or run the method through WMI.
        /// </summary>
        public void Put()
        {
            throw ReadOnly();
        }

        public void Put(PutOptions options)
        {
            throw ReadOnly();
        }

        public void Delete()
        {
            throw ReadOnly();
        }

        public ManagementBaseObject GetMethodParameters(string methodName)
        {
            throw ReadOnly();
        }

        public ManagementBaseObject InvokeMethod(string methodName, ManagementBaseObject inParameters, InvokeMethodOptions options)
        {
            throw ReadOnly();
        }

        protected static Exception ReadOnly()
        {
            return new NotSupportedException("The WMI stand-in only reads the device configuration.");
        }
    }

    public class ManagementClass : ManagementObject
    {
        public ManagementClass(ManagementScope scope, ManagementPath path, ObjectGetOptions options) : base(scope, path, options)
        {
        }

        public ManagementObjectCollection GetInstances(EnumerationOptions options)
        {
            return Scope.Query(Path.ClassName, null);
        }

        public ManagementObject CreateInstance()
        {
            throw ReadOnly();
        }
    }

    public class ManagementObjectSearcher
    {
        private readonly ManagementScope scope;
        private readonly SelectQuery query;

        public ManagementObjectSearcher(ManagementScope scope, SelectQuery query)
        {
            this.scope = scope;
            this.query = query;
        }

        /// <summary>
        /// Options are stored but Get ignores them, as GetInstances ignores its own.
        /// </summary>
        public EnumerationOptions Options { get; set; }

        public ManagementObjectCollection Get()
        {
            return scope.Query(query.ClassName, query.Condition);
        }
    }

    public class ManagementObjectCollection : ICollection
    {
        private readonly List<ManagementObject> instances;

        internal ManagementObjectCollection(List<ManagementObject> instances)
        {
            this.instances = instances;
        }

        public int Count => instances.Count;
        public bool IsSynchronized => false;
        public object SyncRoot => this;

        public void CopyTo(Array array, int index)
        {
            ((ICollection)instances).CopyTo(array, index);
        }

        public ManagementObjectEnumerator GetEnumerator()
        {
            return new ManagementObjectEnumerator(instances);
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }

        public class ManagementObjectEnumerator : IEnumerator
        {
            private readonly List<ManagementObject> instances;
            private int position = -1;

            internal ManagementObjectEnumerator(List<ManagementObject> instances)
            {
                this.instances = instances;
            }

            public ManagementBaseObject Current => instances[position];
            object IEnumerator.Current => Current;

            public bool MoveNext()
            {
                return ++position < instances.Count;
            }

            public void Reset()
            {
                position = -1;
            }
        }
    }
}
