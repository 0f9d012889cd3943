// Stand-in for the POS for .NET framework (Microsoft.PointOfService): the device classes that the
// parts call and that their service objects override, with only those members.
using System;
using System.ComponentModel;

namespace Microsoft.PointOfService
{
    /// <summary>
    /// Only Internal is defined in this stub, while the framework's HealthCheckLevel also has
    /// External and Interactive.
    /// </summary>
    public enum HealthCheckLevel { Internal }
    /// <summary>
    /// Only Pound is defined here, while the framework's WeightUnit also has Gram, Kilogram and
    /// Ounce.
    /// </summary>
    public enum WeightUnit { Pound }
    /// <summary>
    /// These enums have no members in this stub, while the framework's define values, such as None,
    /// Standard and Advanced for PowerReporting.
    /// </summary>
    public enum PowerReporting { }
    public enum PowerNotification { }
    public enum PowerState { }
    public enum ControlState { }
    public enum StatisticCategories { }

    public class Statistic { }

    /// <summary>
    /// These event arguments carry no values in this stub, unlike POS for .NET, where DataEventArgs
    /// has a Status and the others carry the error codes, the DirectIO data or the status.
    /// </summary>
    public class DataEventArgs : EventArgs { }
    public class DeviceErrorEventArgs : EventArgs { }
    public class DirectIOEventArgs : EventArgs { }
    public class StatusUpdateEventArgs : EventArgs { }

    public delegate void DataEventHandler(object sender, DataEventArgs e);
    public delegate void DeviceErrorEventHandler(object sender, DeviceErrorEventArgs e);
    public delegate void DirectIOEventHandler(object sender, DirectIOEventArgs e);
    public delegate void StatusUpdateEventHandler(object sender, StatusUpdateEventArgs e);

    public struct DirectIOData
    {
        public DirectIOData(int data, object obj)
        {
            Data = data;
            Object = obj;
        }

        public int Data { get; }
        public object Object { get; }
    }

    public class PosControlException : Exception
    {
        public PosControlException(string message) : base(message)
        {
        }
    }

    /// <summary>A service object, as PosExplorer.CreateInstance makes it.</summary>
    public abstract class PosCommon
    {
        public string DevicePath { get; internal set; }

        internal ISynchronizeInvoke Synchronizer { get; set; }

        /// <summary>Raises an event through the synchronizing object of the explorer that made this object.</summary>
        protected void RaiseEvent(Delegate handler, EventArgs e)
        {
            PosExplorer.Raise(Synchronizer, handler, this, e);
        }

        public abstract void Open();
        public abstract void Close();
        public abstract void Claim(int timeout);
        public abstract void Release();
        public abstract bool DeviceEnabled { get; set; }
        public abstract string CheckHealth(HealthCheckLevel level);
        public abstract string CheckHealthText { get; }
        public abstract DirectIOData DirectIO(int command, int data, object obj);
    }

    public abstract class Scale : PosCommon
    {
        public abstract bool AsyncMode { get; set; }
        public abstract bool AutoDisable { get; set; }
        public abstract bool CapDisplay { get; }
        public abstract bool CapDisplayText { get; }
        public abstract bool CapPriceCalculating { get; }
        public abstract bool CapTareWeight { get; }
        public abstract bool CapZeroScale { get; }
        public abstract int MaxDisplayTextChars { get; }
        public abstract decimal MaximumWeight { get; }
        public abstract decimal ReadWeight(int timeout);
        public abstract decimal SalesPrice { get; }
        public abstract decimal TareWeight { get; set; }
        public abstract decimal UnitPrice { get; set; }
        public abstract WeightUnit WeightUnit { get; }
        public abstract void ZeroScale();
        public abstract void ClearInput();
        public abstract int DataCount { get; }
        public abstract event DataEventHandler DataEvent;
        public abstract bool DataEventEnabled { get; set; }
        public abstract void DisplayText(string data);
        public abstract event DeviceErrorEventHandler ErrorEvent;
        public abstract PowerReporting CapPowerReporting { get; }
        public abstract bool CapStatisticsReporting { get; }
        public abstract bool CapUpdateStatistics { get; }
        public abstract bool Claimed { get; }
        public abstract string DeviceDescription { get; }
        public abstract string DeviceName { get; }
        public abstract event DirectIOEventHandler DirectIOEvent;
        public abstract bool FreezeEvents { get; set; }
        public abstract PowerNotification PowerNotify { get; set; }
        public abstract PowerState PowerState { get; }
        public abstract void ResetStatistic(string statistic);
        public abstract void ResetStatistics(string[] statistics);
        public abstract void ResetStatistics(StatisticCategories statistics);
        public abstract void ResetStatistics();
        public abstract string RetrieveStatistic(string statistic);
        public abstract string RetrieveStatistics(string[] statistics);
        public abstract string RetrieveStatistics(StatisticCategories statistics);
        public abstract string RetrieveStatistics();
        public abstract string ServiceObjectDescription { get; }
        public abstract ControlState State { get; }
        public abstract event StatusUpdateEventHandler StatusUpdateEvent;
        public abstract void UpdateStatistic(string name, object value);
        public abstract void UpdateStatistics(StatisticCategories statistics, object value);
        public abstract void UpdateStatistics(Statistic[] statistics);
    }

    public abstract class Scanner : PosCommon
    {
        public abstract event DataEventHandler DataEvent;
        public abstract bool DataEventEnabled { get; set; }
        public abstract bool DecodeData { get; set; }
        public abstract byte[] ScanData { get; }
        public abstract byte[] ScanDataLabel { get; }
    }

    public abstract class Msr : PosCommon
    {
        public abstract event DataEventHandler DataEvent;
        public abstract bool DataEventEnabled { get; set; }
        public abstract bool DecodeData { get; set; }
        public abstract byte[] Track2Data { get; }
    }

    public abstract class CashDrawer : PosCommon
    {
        public abstract void OpenDrawer();
    }
}
