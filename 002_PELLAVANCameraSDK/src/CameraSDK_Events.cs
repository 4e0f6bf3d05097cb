/*
 * Defines the data objects that carry a camera SDK's event data: a frame bitmap, an integer
 * progress value, a camera name, a snapshot of camera status settings, and a list of device names.
 * Each class only holds what its constructor or setters receive. None of them raises events or
 * validates values. StatusEventArgs narrows its integer inputs into ushort, uint or byte fields
 * and widens them again on read, so values outside those ranges do not survive a round trip.
 */
using System;

namespace PELLAVAN.CameraSDK
{
    public class StreamEventArgs : EventArgs
    {
        public StreamEventArgs()
        {
            // With this constructor the frame stays null, so handlers need to check for null
            // before drawing it.
            this._frame = null;
        }
        public StreamEventArgs(System.Drawing.Bitmap frame)
        {
            // Keeps the reference to the caller's bitmap rather than a copy, so sender and
            // handlers share one object.
            this._frame = frame;
        }
        private System.Drawing.Bitmap _frame;
        public System.Drawing.Bitmap frame
        {
            get { return _frame; }
            set { _frame = value; }
        }
    }
    public class ProgressEventArgs : EventArgs
    {
        public ProgressEventArgs()
        {
            this._progress = 0;
        }
        public ProgressEventArgs(int progress)
        {
            this._progress = progress;
        }
        private int _progress;
        public int progress
        {
            get { return _progress; }
            set { _progress = value; }
        }

    }
    public class ConnectionEventArgs : EventArgs
    {
        public ConnectionEventArgs()
        {
            // Defaults to an empty string rather than null, so handlers can read CameraName
            // without a null check.
            this._cameraName = String.Empty;
        }
        public ConnectionEventArgs(String cameraName)
        {
            this._cameraName = cameraName;
        }
        private String _cameraName;
        public String CameraName
        {
            get { return _cameraName; }
            set { _cameraName = value; }
        }

    }

    public class StatusEventArgs : EventArgs
    {
        #region Constructors

        /// <summary>
        /// Leaves every field at its default: PreviewEnabled is false, each numeric setting is 0,
        /// and AFDistance is 0.
        /// </summary>
        public StatusEventArgs()
        {

        }

        /// <summary>
        /// Each int is cast down to the field's type. In an unchecked context a ushort cast keeps
        /// only the low 16 bits, so 70000 becomes 4464 and -1 becomes 65535.
        /// </summary>
        public StatusEventArgs(bool PreviewEnabled, int ImageSize, int ImageQuality, int AvailableShots, int ZoomPosition, int ShootingMode, int ExposureComp, int FlashMode, int ISOSpeed, int PhotoEffect, byte AFDistance)
        {
            this._previewEnabled = PreviewEnabled;
            this._imageSize = (ushort)ImageSize;
            this._imageQuality = (ushort)ImageQuality;
            this._numAvailableShot = (uint)AvailableShots;
            this._zoomPos = (uint)ZoomPosition;
            this._shootingMode = (ushort)ShootingMode;
            this._exposureCompensation = (ushort)ExposureComp;
            this._flashMode = (ushort)FlashMode;
            this._ISOSpeed = (ushort)ISOSpeed;
            this._photoEffect = (ushort)PhotoEffect;
            this._AFDistance = AFDistance;
        }

        #endregion

        #region Properties
        private bool _previewEnabled;
        public bool PreviewEnabled
        {
            get { return _previewEnabled; }
            set { _previewEnabled = value; }
        }
        private ushort _imageSize;
        /// <summary>
        /// The getter widens the ushort back to int, so a stored value always reads as 0 to 65535,
        /// never negative.
        /// </summary>
        public int ImageSize
        {
            get { return _imageSize; }
            set { _imageSize = (ushort)value; }
        }
        private ushort _imageQuality;
        public int ImageQuality
        {
            get { return _imageQuality; }
            set { _imageQuality = (ushort)value; }
        }
        private uint _numAvailableShot;
        /// <summary>
        /// Stored as uint but exposed as int. A value of -1 is stored as 4294967295 and reads back
        /// as -1, so negative inputs round-trip even though the field is unsigned.
        /// </summary>
        public int AvailableShots
        {
            get { return (int)_numAvailableShot; }
            set { _numAvailableShot = (uint)value; }
        }
        private uint _zoomPos;
        public int ZoomPosition
        {
            get { return (int)_zoomPos; }
            set { _zoomPos = (uint)value; }
        }
        private ushort _shootingMode;
        public int ShootingMode
        {
            get { return _shootingMode; }
            set { _shootingMode = (ushort)value; }
        }
        private ushort _exposureCompensation;
        public int ExposureComp
        {
            get { return _exposureCompensation; }
            set { _exposureCompensation = (ushort)value; }
        }
        private ushort _flashMode;
        public int FlashMode
        {
            get { return _flashMode; }
            set { _flashMode = (ushort)value; }
        }
        private ushort _ISOSpeed;
        public int ISOSpeed
        {
            get { return _ISOSpeed; }
            set { _ISOSpeed = (ushort)value; }
        }
        private ushort _photoEffect;
        public int PhotoEffect
        {
            get { return _photoEffect; }
            set { _photoEffect = (ushort)value; }
        }
        private byte _AFDistance;
        /// <summary>
        /// There is no setter, so this value can only come from the eleven-argument constructor.
        /// </summary>
        public byte AFDistance
        {
            get { return _AFDistance; }
        }

        #endregion
    }

    public class DeviceListEventArgs : EventArgs
    {
        /// <summary>
        /// Keeps the caller's list reference. Later changes to that list show up through
        /// DeviceNames, and a null argument is stored as null.
        /// </summary>
        public DeviceListEventArgs(System.Collections.Generic.List<string> deviceNames)
        {
            this._deviceNames = deviceNames;
        }

        private System.Collections.Generic.List<string> _deviceNames;
        public System.Collections.Generic.List<string> DeviceNames
        {
            get { return _deviceNames; }
        }

    }
}
