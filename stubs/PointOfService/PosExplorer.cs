// Stand-in for the POS for .NET framework (Microsoft.PointOfService), which no registry serves.
// PosExplorer reads the device configuration named by the environment variable POS_CONFIG, finds
// the service objects of its folders by their [ServiceObject] attribute, joins them with the
// configured devices, and watches the device paths for plug and play.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Xml.Linq;

namespace Microsoft.PointOfService
{
    public static class DeviceType
    {
        public const string CashDrawer = "CashDrawer";
        public const string Msr = "Msr";
        public const string Scale = "Scale";
        public const string Scanner = "Scanner";
    }

    [AttributeUsage(AttributeTargets.Class)]
    public sealed class ServiceObjectAttribute : Attribute
    {
        public ServiceObjectAttribute(string deviceType, string name, string description, int major, int minor)
        {
            DeviceType = deviceType;
            Name = name;
        }

        internal string DeviceType { get; }
        internal string Name { get; }
    }

    /// <summary>A configured device joined with its service object.</summary>
    public class DeviceInfo
    {
        internal DeviceInfo(Type serviceObject, ServiceObjectAttribute attribute, string path, string[] logicalNames, bool enabled)
        {
            ServiceObject = serviceObject;
            Type = attribute.DeviceType;
            ServiceObjectName = attribute.Name;
            Path = path;
            LogicalNames = logicalNames;
            Enabled = enabled;
        }

        public string Type { get; }
        internal Type ServiceObject { get; }
        internal string ServiceObjectName { get; }
        internal string Path { get; }
        internal string[] LogicalNames { get; }
        internal bool Enabled { get; }

        /// <summary>A device is present while its device path exists.</summary>
        internal bool Present => File.Exists(Path) || Directory.Exists(Path);

        /// <summary>
        /// Every configured device whose service object is found, enabled or not. Folders and device
        /// paths are taken relative to the configuration file.
        /// </summary>
        internal static List<DeviceInfo> Configured()
        {
            var devices = new List<DeviceInfo>();
            string file = Environment.GetEnvironmentVariable("POS_CONFIG");
            if (string.IsNullOrEmpty(file))
                return devices;
            string folder = System.IO.Path.GetDirectoryName(System.IO.Path.GetFullPath(file));
            XElement configuration = XElement.Load(file);
            var serviceObjects = new Dictionary<string, Type>();
            foreach (XElement soFolder in configuration.Elements("ServiceObjects"))
                foreach (string assembly in Directory.GetFiles(System.IO.Path.Combine(folder, (string)soFolder.Attribute("Folder")), "*.dll"))
                    foreach (Type type in Assembly.LoadFrom(assembly).GetTypes())
                    {
                        var attribute = type.GetCustomAttribute<ServiceObjectAttribute>();
                        if (attribute != null)
                            serviceObjects[attribute.Name] = type;
                    }
            foreach (XElement device in configuration.Elements("Device"))
            {
                if (!serviceObjects.TryGetValue((string)device.Attribute("ServiceObject"), out Type type))
                    continue;
                devices.Add(new DeviceInfo(type, type.GetCustomAttribute<ServiceObjectAttribute>(),
                    System.IO.Path.Combine(folder, (string)device.Attribute("Path")),
                    device.Elements("LogicalName").Select(name => name.Value).ToArray(),
                    (bool?)device.Attribute("Enabled") ?? true));
            }
            return devices;
        }
    }

    public class DeviceChangedEventArgs : EventArgs
    {
        internal DeviceChangedEventArgs(DeviceInfo device)
        {
            Device = device;
        }

        public DeviceInfo Device { get; }
    }

    public delegate void DeviceChangedEventHandler(object sender, DeviceChangedEventArgs e);

    public class PosExplorer
    {
        private readonly ISynchronizeInvoke synchronizer;
        private readonly List<DeviceInfo> devices;
        private List<DeviceInfo> present;
        private readonly Timer watcher;

        /// <summary>Events come on a worker thread.</summary>
        public PosExplorer() : this(null)
        {
        }

        /// <summary>Events are raised through the given object, e.g. a form, on its thread.</summary>
        public PosExplorer(ISynchronizeInvoke synchronizingObject)
        {
            synchronizer = synchronizingObject;
            devices = DeviceInfo.Configured().Where(device => device.Enabled).ToList();
            present = devices.Where(device => device.Present).ToList();
            watcher = new Timer(Watch, null, 1000, Timeout.Infinite);
        }

        public event DeviceChangedEventHandler DeviceAddedEvent;
        public event DeviceChangedEventHandler DeviceRemovedEvent;

        /// <summary>A present, enabled device of the type, or null.</summary>
        public DeviceInfo GetDevice(string type)
        {
            return devices.FirstOrDefault(device => device.Type == type && device.Present);
        }

        /// <summary>The present, enabled device of the type with that logical name, or null.</summary>
        public DeviceInfo GetDevice(string type, string logicalName)
        {
            return devices.FirstOrDefault(device => device.Type == type && device.Present && device.LogicalNames.Contains(logicalName));
        }

        public PosCommon CreateInstance(DeviceInfo device)
        {
            var serviceObject = (PosCommon)Activator.CreateInstance(device.ServiceObject);
            serviceObject.DevicePath = device.Path;
            serviceObject.Synchronizer = synchronizer;
            return serviceObject;
        }

        /// <summary>Checks the device paths about once a second while the explorer lives.</summary>
        private void Watch(object state)
        {
            List<DeviceInfo> now = devices.Where(device => device.Present).ToList();
            foreach (DeviceInfo device in now.Except(present))
                Raise(synchronizer, DeviceAddedEvent, this, new DeviceChangedEventArgs(device));
            foreach (DeviceInfo device in present.Except(now))
                Raise(synchronizer, DeviceRemovedEvent, this, new DeviceChangedEventArgs(device));
            present = now;
            watcher.Change(1000, Timeout.Infinite);
        }

        /// <summary>Queues a handler on the synchronizing object's thread, or runs it here when there is none.</summary>
        internal static void Raise(ISynchronizeInvoke synchronizer, Delegate handler, object sender, EventArgs e)
        {
            if (handler == null)
                return;
            if (synchronizer == null)
                handler.DynamicInvoke(sender, e);
            else
                try
                {
                    synchronizer.BeginInvoke(handler, new[] { sender, e });
                }
                catch (InvalidOperationException)
                {
                    // The form that takes the events has no window (not yet, or no more): nothing runs them.
                }
        }
    }
}
