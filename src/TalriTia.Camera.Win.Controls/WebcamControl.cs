using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Imaging;
using System.Windows.Forms;

namespace TalriTia.Camera.Win.Controls
{
    [DefaultEvent("PhotoCaptured")]
    public partial class WebcamControl : UserControl
    {
        Webcam[] _availableCams = null;
        WebcamDirectShow _cam = null;
        Bitmap _acquiredPhoto = null;
        WebcamConfiguration _config = WebcamConfiguration.Empty;

        /// <summary>
        /// raised when a photo has been taken
        /// </summary>
        public event EventHandler PhotoCaptured;

        public WebcamControl()
        {
            InitializeComponent();
            // Clears the text the designer assigns to the picture box.
            synchronizedPictureBox1.Text = string.Empty;
        }

        /// <summary>
        /// the array of available cameras
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public Webcam[] AvailableCams
        {
            get
            {
                // Cameras are enumerated once on first access and cached. Only WebcamDirectShow
                // entries are kept, so the cast in SetCameraByIndex always holds.
                if (_availableCams == null)
                {
                    List<Webcam> tmp = new List<Webcam>();
                    foreach (Webcam cam in WebcamManager.Enumerate())
                    {
                        if (cam is WebcamDirectShow)
                        {
                            tmp.Add(cam);
                        }
                    }

                    _availableCams = tmp.ToArray();
                }
                return _availableCams;
            }
        }

        /// <summary>
        /// a list of all supported image sizes by the selected camera
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public WebcamConfiguration[] SupportedFormats
        {
            get
            {
                // Null when no camera is selected.
                if (Camera != null)
                {
                    return Camera.QueryFormats();
                }
                else
                    return null;
            }
        }

        /// <summary>
        /// whwther the camera control has an active camera
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool HasCamera
        {
            get
            {
                return Camera != null;
            }
        }

        /// <summary>
        /// returns the selected camera. To select a camera, use <see cref="SetCameraByIndex(int)"/>
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public WebcamDirectShow Camera
        {
            get
            {
                return _cam;
            }
            private set
            {
                // AcquiredPhoto is cleared before _cam is nulled because its setter may still call
                // Camera.TakePictureEnd while a preview runs.
                if (value == null && _cam != null)
                {
                    AcquiredPhoto = null;
                    _cam = null;
                }
                else
                    _cam = value;
            }
        }

        /// <summary>
        /// the selected camera configuration
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public WebcamConfiguration Config
        {
            get { return _config; }
            private set { _config = value; }
        }

        private void InitializeDefaults()
        {
            SetCameraByIndex(0);
        }

        /// <summary>
        /// selected the camera and configuration by its index. 
        /// </summary>
        /// <param name="idx">index of the camera to use (defined in <see cref="AvailableCams"/></param>
        /// <returns>true if the camera index is valid</returns>
        /// <exception cref="Exception">throws an exception if the camera configuration is not valid</exception>
        public bool SetCameraByIndex(int idx)
        {
            Webcam[] cams = AvailableCams;
            // Selecting the current camera again keeps its configuration and any running preview.
            if (Camera != null && Camera.Index == idx)
            {
                return true;
            }
            // An out-of-range index, including any index when no camera is found, clears the
            // selection and returns false.
            if (idx >= cams.Length || idx < 0)
            {
                //wrong camera, set to NULL
                Camera = null;
                return false;
            }
            WebcamDirectShow oldCam = Camera;
            WebcamDirectShow newCam = (WebcamDirectShow)cams[idx];
            //
            WebcamConfiguration c = FindResolutionByMaxBpp(newCam.QueryFormats(), new Size(640, 480));
            if (c == WebcamConfiguration.Empty)
            {
                throw new Exception("Could not find a valid configuration for this webcam: " + newCam.Name);
            }
            Camera = newCam;
            _config = c;
            Camera.Config(c);
            //if there is a preview going on, stop it and start a new one for the new camera
            if (oldCam != null && IsPreviewRunning)
            {
                // The old camera's preview is ended first, and StartPreview runs from its end
                // callback. The flag is cleared there because StartPreview returns early while
                // IsPreviewRunning is true. Invoke moves the restart onto the control's thread.
                oldCam.TakePictureEnd(() =>
                {
                    IsPreviewRunning = false; //manual check because syncbox is not synchronised here
                    this.Invoke(new Action(() =>
                    {
                        StartPreview();
                    }));
                });
            }
            return true;
        }

        /// <summary>
        /// finds a camera configuration by size and bytes per pixel
        /// </summary>
        /// <param name="configurations">the camaera configuration to search amongst</param>
        /// <param name="resolution">the resolution to search</param>
        /// <param name="bpp">the requested bytes per pixel</param>
        /// <returns>the found configuratio or WebcamConfiguration.Empty</returns>
        WebcamConfiguration FindConfiguration(WebcamConfiguration[] configurations, Size resolution, short bpp)
        {
            // Returns the first configuration that matches both size and BPP exactly.
            foreach (WebcamConfiguration c in configurations)
            {
                if (c.Size == resolution && c.BPP == bpp)
                {
                    return c;
                }
            }
            return WebcamConfiguration.Empty;
        }


        /// <summary>
        /// Returns the configuration matching the resolution exactly with the highest BPP. Because
        /// the test is &gt;=, the last of equal BPP wins. For 640x480 at 16, 24 and 24, the second
        /// 24 is chosen. Returns Empty when nothing matches or the array is empty.
        /// </summary>
        WebcamConfiguration FindResolutionByMaxBpp(WebcamConfiguration[] configurations, Size resolution)
        {
            int maxBpp = -1;
            int idx = -1;
            for (int i = 0; i < configurations.Length; i++)
            {
                if (configurations[i].Size == resolution && configurations[i].BPP >= maxBpp)
                {
                    maxBpp = configurations[i].BPP;
                    idx = i;
                }
            }
            if (idx > -1)
                return configurations[idx];
            else
                return WebcamConfiguration.Empty;
        }

        WebcamConfiguration FindMaxResolution(WebcamConfiguration[] configurations)
        {
            Size max = Size.Empty;
            int maxBpp = -1;
            int idx = -1;
            for (int i = 0; i < configurations.Length; i++)
            {
                if (configurations[i].Size.Width >= max.Width || configurations[i].Size.Height >= max.Height)
                {
                    max = configurations[i].Size;
                    if (configurations[i].BPP >= maxBpp)
                    {
                        maxBpp = configurations[i].BPP;
                        idx = i;
                    }
                }
            }
            if (idx > -1)
                return configurations[idx];
            else
                return WebcamConfiguration.Empty;
        }

        /// <summary>
        /// gets or sets the photo aquired at startup
        /// </summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public Bitmap AcquiredPhoto
        {
            get { return _acquiredPhoto; }
            set
            {
                _acquiredPhoto = value;
                // While a preview runs, the preview is ended first and the bitmap is shown from
                // the end callback on the control's thread.
                if (IsPreviewRunning)
                    Camera.TakePictureEnd(() =>
                    {
                        this.Invoke(new Action(() =>
                        {
                            synchronizedPictureBox1.DisplayBitmap = value;
                        }));
                    });
                else
                    synchronizedPictureBox1.DisplayBitmap = value;
            }
        }


        public void TakePhoto()
        {
            // Does nothing unless a preview is running. The photo is the frame on display once the
            // preview ends, and PhotoCaptured is raised on the control's thread.
            if (IsPreviewRunning)
            {
                Camera.TakePictureEnd(() =>
                {
                    this.Invoke(new Action(() =>
                    {
                        _acquiredPhoto = synchronizedPictureBox1.DisplayBitmap; //not yet the last picture till the next round
                        if (PhotoCaptured != null)
                            PhotoCaptured(this, EventArgs.Empty);
                    }));
                });
            }
        }


        public void StartPreview()
        {
            if (Camera == null)
                return;
            if (IsPreviewRunning)
                return;
            // The flag is set before the asynchronous start so a second call returns early.
            IsPreviewRunning = true;
            Camera.DisplacementMap = null;
            // A fresh bitmap matching the selected configuration's size and pixel format is
            // installed before capture begins.
            RefreshDisplayBitmap();
            TakePictureWithPreview m = new TakePictureWithPreview(Camera.TakePicture);

            m.BeginInvoke(synchronizedPictureBox1, (result) =>
            {
                // This runs when TakePicture returns. EndInvoke rethrows anything TakePicture
                // threw, and that is swallowed so the callback itself never throws.
                IsPreviewRunning = false; //not in synchbox, since there it might also occur after camera changes
                try
                {
                    m.EndInvoke(result);
                }
                catch (Exception) { }
            }, null);
        }

        public void StopPreview()
        {
            if (Camera != null)
            {
                if (IsPreviewRunning)
                {
                    // The flag is cleared before ending capture so the control reports no preview
                    // at once.
                    IsPreviewRunning = false;
                    Camera.TakePictureEnd();
                }
            }
        }

        /// <summary>
        /// returns a value indicating whether the camera is currently doing a preview
        /// </summary>
        public bool IsPreviewRunning
        {
            get;
            private set;
        }

        void RefreshDisplayBitmap()
        {
            Bitmap btmp = synchronizedPictureBox1.DisplayBitmap;
            // The new bitmap is assigned before the old one is disposed, so the box never holds a
            // disposed bitmap.
            synchronizedPictureBox1.DisplayBitmap = new Bitmap(Config.Size.Width, Config.Size.Height, Config.PixelFormat);
            try
            {
                if (btmp != _acquiredPhoto)
                    btmp?.Dispose();
            }
            catch (Exception) { } //ignored
        }

        private void WebcamControl_Load(object sender, EventArgs e)
        {
        }

        private void synchronizedPictureBox1_MouseClick(object sender, MouseEventArgs e)
        {
            // Only a left click takes a photo.
            if (e.Button == MouseButtons.Left)
            {
                TakePhoto();
            }
        }
    }
}
