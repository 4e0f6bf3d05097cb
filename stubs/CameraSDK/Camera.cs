// Stand-in for the PELLAVAN camera driver (a device that is not on this machine).
// It offers one camera whose "scene" is an image file named by the environment variable
// PELLAVAN_CAMERA_SCENE or, failing that, the appSettings key "PELLAVAN.CameraSDK.Scene" of the
// program's configuration. A shot is the scene, cropped to the zoom, written as a JPEG file.
using System;
using System.Collections.Generic;
using System.Configuration;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Threading;

namespace PELLAVAN.CameraSDK
{
    public class Camera
    {
        public const string DeviceName = "PELLAVAN Camera";

        public event EventHandler<ConnectionEventArgs> Connected;
        public event EventHandler<ConnectionEventArgs> ConnectionFailed;
        public event EventHandler<DeviceListEventArgs> DevicesEnumerated;

        private bool _started;
        private string _connectedName;
        private int _zoomPos = 1;

        /// <summary>Zoom factor of the next shot: the centre 1/ZoomPos of the scene; below 1 counts as 1.</summary>
        public int ZoomPos
        {
            get { return _zoomPos; }
            set { _zoomPos = Math.Max(1, value); }
        }

        public static string ScenePath
        {
            get
            {
                string path = Environment.GetEnvironmentVariable("PELLAVAN_CAMERA_SCENE");
                if (String.IsNullOrEmpty(path))
                    path = ConfigurationManager.AppSettings["PELLAVAN.CameraSDK.Scene"];
                return path ?? String.Empty;
            }
        }

        public bool StartSDK()
        {
            _started = true;
            return true;
        }

        public void GetDevices()
        {
            if (!_started) throw new InvalidOperationException("StartSDK has not been called.");
            DevicesEnumerated?.Invoke(this, new DeviceListEventArgs(new List<string> { DeviceName }));
        }

        public void Connect(string name)
        {
            if (_started && name == DeviceName && File.Exists(ScenePath))
            {
                _connectedName = name;
                Connected?.Invoke(this, new ConnectionEventArgs(name));
            }
            else
            {
                ConnectionFailed?.Invoke(this, new ConnectionEventArgs(name));
            }
        }

        /// <summary>Takes a shot and writes it to fileName as a JPEG, on a worker thread.</summary>
        public void AsyncRelease(string fileName)
        {
            if (_connectedName == null) throw new InvalidOperationException("No camera is connected.");
            string scene = ScenePath;
            int zoom = _zoomPos;
            Thread worker = new Thread(() => Release(scene, zoom, fileName));
            worker.IsBackground = true;
            worker.Start();
        }

        internal static void Release(string scene, int zoom, string fileName)
        {
            using (Bitmap source = new Bitmap(scene))
            {
                int w = source.Width / zoom, h = source.Height / zoom;
                Rectangle crop = new Rectangle((source.Width - w) / 2, (source.Height - h) / 2, w, h);
                using (Bitmap shot = new Bitmap(source.Width, source.Height))
                {
                    using (Graphics g = Graphics.FromImage(shot))
                        g.DrawImage(source, new Rectangle(0, 0, shot.Width, shot.Height), crop, GraphicsUnit.Pixel);
                    // Written beside the target and moved, so a reader never sees half a file.
                    string part = fileName + ".part";
                    shot.Save(part, ImageFormat.Jpeg);
                    if (File.Exists(fileName)) File.Delete(fileName);
                    File.Move(part, fileName);
                }
            }
        }

        public void Disconnect()
        {
            _connectedName = null;
        }

        public void EndSDK()
        {
            _connectedName = null;
            _started = false;
        }
    }
}
