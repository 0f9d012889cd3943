/*
 * Each test gets a fresh temporary folder holding a pos-config.xml, which points the
 * service-object folder at the built Debug output and declares one device at path "drawer".
 * POS_CONFIG is set to that file. socat then turns a pseudo-terminal linked as "drawer" into a
 * one-way pipe into the file "received". The constructor opens the drawer through PosExplorer,
 * tests claim and enable it as needed and read the bytes back from the file, and Dispose stops
 * socat.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Xml.Linq;
using Microsoft.PointOfService;
using Xunit;

/// <summary>
/// 007: the cash drawer service object as the POS stand-in creates it from a configuration whose
/// drawer is a socat line that writes what it gets to a file.
/// </summary>
public class WASPCashDrawerSOTests : IDisposable
{
    /// <summary>
    /// A random folder per test instance keeps the config, the link and the received file apart
    /// from other tests'.
    /// </summary>
    private readonly string folder = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName());
    private readonly Process line;
    private readonly CashDrawer drawer;

    public WASPCashDrawerSOTests()
    {
        string root = AppDomain.CurrentDomain.BaseDirectory;
        // Climbs upward from the build directory until a directory contains POSSuite.sln.
        while (!File.Exists(Path.Combine(root, "POSSuite.sln")))
            root = Path.GetDirectoryName(root);
        Directory.CreateDirectory(folder);
        new XElement("PosConfiguration",
            new XElement("ServiceObjects", new XAttribute("Folder", Path.Combine(root, "007_WASPCashDrawerSOCS/src/bin/Debug/net48"))),
            new XElement("Device", new XAttribute("ServiceObject", "WASP Cash Drawer"), new XAttribute("Path", "drawer")))
            .Save(Path.Combine(folder, "pos-config.xml"));
        Environment.SetEnvironmentVariable("POS_CONFIG", Path.Combine(folder, "pos-config.xml"));
        // The link name matches the Device Path attribute above, and raw,echo=0 lets written bytes
        // reach the file unaltered.
        line = Process.Start("socat", $"-u pty,raw,echo=0,link={folder}/drawer CREATE:{folder}/received");
        // Polls every 20 ms for at most 500 tries, about 10 s, until socat has created the output
        // file.
        for (int wait = 0; !File.Exists(Path.Combine(folder, "received")); wait++)
        {
            if (wait == 500)
                throw new TimeoutException();
            System.Threading.Thread.Sleep(20);
        }
        var explorer = new PosExplorer();
        drawer = (CashDrawer)explorer.CreateInstance(explorer.GetDevice(DeviceType.CashDrawer));
        drawer.Open();
    }

    public void Dispose()
    {
        line.Kill();
        // Waiting for exit makes sure socat has stopped before the test instance is finished.
        line.WaitForExit();
    }

    /// <summary>
    /// Waits up to 100 × 20 ms, 2 s, for at least count bytes, then returns whatever the file
    /// holds, which may be fewer.
    /// </summary>
    private byte[] Received(int count)
    {
        for (int wait = 0; wait < 100 && new FileInfo(Path.Combine(folder, "received")).Length < count; wait++)
            System.Threading.Thread.Sleep(20);
        return File.ReadAllBytes(Path.Combine(folder, "received"));
    }

    private void ClaimAndEnable()
    {
        drawer.Claim(1000);
        drawer.DeviceEnabled = true;
    }

    [Fact]
    public void OpenDrawerSendsTheKickBytes()
    {
        ClaimAndEnable();
        drawer.OpenDrawer();
        Assert.Equal(new byte[] { 0x1B, (byte)'p', 0x00, 0x19, 0x1E }, Received(5));
    }

    [Fact]
    public void CheckHealthOfAnEnabledDrawerIsOk()
    {
        ClaimAndEnable();
        Assert.Equal("ok", drawer.CheckHealth(HealthCheckLevel.Internal));
    }

    [Fact]
    public void DirectIOHandsBackItsDataAndObject()
    {
        var value = new object();
        // The drawer is only opened here, never claimed or enabled.
        DirectIOData answer = drawer.DirectIO(7, 42, value);
        Assert.Equal(42, answer.Data);
        Assert.Same(value, answer.Object);
    }

    [Fact]
    public void ADrawerNotClaimedOrNotEnabledRefusesAndSendsNothing()
    {
        Assert.Throws<PosControlException>(() => drawer.CheckHealth(HealthCheckLevel.Internal));
        Assert.Throws<PosControlException>(() => drawer.OpenDrawer());
        drawer.Claim(1000);
        Assert.Throws<PosControlException>(() => drawer.CheckHealth(HealthCheckLevel.Internal));
        Assert.Throws<PosControlException>(() => drawer.OpenDrawer());
        // Waiting for one byte runs the full 2 s, and the file is expected to still be empty.
        Assert.Empty(Received(1));
    }
}
