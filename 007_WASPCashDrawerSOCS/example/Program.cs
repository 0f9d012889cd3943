// Does the host program's part for the cash drawer service object: finds the cash drawer of the
// configuration named by POS_CONFIG, opens, claims and enables it, opens the drawer, prints
// CheckHealth and a DirectIO answer, then releases and closes it.
using System;
using Microsoft.PointOfService;

class Program
{
    static int Main()
    {
        var explorer = new PosExplorer();
        DeviceInfo device = explorer.GetDevice(DeviceType.CashDrawer);
        if (device == null)
        {
            Console.WriteLine("Cash drawer not found");
            return 1;
        }
        var drawer = (CashDrawer)explorer.CreateInstance(device);
        drawer.Open();
        drawer.Claim(1000);
        drawer.DeviceEnabled = true;
        drawer.OpenDrawer();
        Console.WriteLine("CheckHealth: " + drawer.CheckHealth(HealthCheckLevel.Internal));
        DirectIOData answer = drawer.DirectIO(0, 42, "ping");
        Console.WriteLine("DirectIO: " + answer.Data + ", " + answer.Object);
        drawer.DeviceEnabled = false;
        drawer.Release();
        drawer.Close();
        return 0;
    }
}
