// Example: enumerate the cameras, connect to the first one and take a shot into a file.
// Usage: mono CameraExample.exe shot.jpg   (the scene image is named by PELLAVAN_CAMERA_SCENE)
using System;
using System.IO;
using System.Threading;
using PELLAVAN.CameraSDK;

class Program
{
    static int Main(string[] args)
    {
        string target = Path.GetFullPath(args.Length > 0 ? args[0] : "shot.jpg");
        Camera camera = new Camera();
        string device = null;
        bool connected = false;
        camera.DevicesEnumerated += (s, e) => device = e.DeviceNames.Count > 0 ? e.DeviceNames[0] : null;
        camera.Connected += (s, e) => { connected = true; Console.WriteLine("Connected to " + e.CameraName); };
        camera.ConnectionFailed += (s, e) => Console.WriteLine("Connection failed: " + e.CameraName);
        if (!camera.StartSDK()) return 1;
        camera.GetDevices();
        if (device == null) { Console.WriteLine("No camera found."); return 1; }
        camera.Connect(device);
        if (!connected) return 1;
        camera.ZoomPos = 1;
        camera.AsyncRelease(target);
        for (int i = 0; i < 100 && !File.Exists(target); i++) Thread.Sleep(100);
        camera.Disconnect();
        camera.EndSDK();
        Console.WriteLine(File.Exists(target) ? "Shot written to " + target : "No shot was written.");
        return File.Exists(target) ? 0 : 1;
    }
}
