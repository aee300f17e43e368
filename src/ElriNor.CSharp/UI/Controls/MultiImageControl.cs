using System.ComponentModel;
using System.Drawing.Imaging;
using Infragistics.Win.Misc;
using System.Windows.Forms;

namespace ElriNor.UI.Controls
{
    using System;
    using System.Collections.Generic;
    using System.Drawing;
    using System.Drawing.Drawing2D;
    using System.Threading;
    using Infragistics.Win.UltraWinToolbars;

    /// <summary>
    /// Multiple Image Display Control.
    /// </summary>
    public class MultiImageControl : UserControl, ISupportInitialize
    {
        /// <summary>
        /// Gets the currently selected image index.
        /// </summary>
        public int SelectedImageIndex { get; private set; } = -1;

        /// <summary>
        /// Round label to display image number.
        /// Image 15 / 20
        /// </summary>
        private RoundLabel lblImageNumber;

        /// <summary>
        /// List of images.
        /// </summary>
        private List<Image> _images;

        /// <summary>
        /// List of image names.
        /// </summary>
        private List<string> _imageNames;

        /// <summary>
        /// Previous Image Button.
        /// </summary>
        private UltraButton btnPreviousImage;

        /// <summary>
        /// Next Image Button.
        /// </summary>
        private UltraButton btnNextImage;

        /// <summary>
        /// Image tool tip provider.
        /// </summary>
        private Infragistics.Win.ToolTip _imageToolTip;

        /// <summary>
        /// Default Hover Time.
        /// </summary>
        private const int TOOLTIP_HOVERTIME_MS = 500;

        /// <summary>
        /// Timer for initiating the hover popup.
        /// </summary>
        private System.Threading.Timer _tooltipTimer;

        /// <summary>
        /// Popup context menu for saving images to file.
        /// </summary>
        private UltraToolbarsManager ultraToolbarsManager;

        /// <summary>
        /// Gets the current image -- null if no images are loaded.
        /// </summary>
        private Image CurrentImage
        {
            get
            {
                // The index is -1 when no images are loaded, so it is bounds-checked before
                // indexing.
                if (this.SelectedImageIndex >= 0 && this.SelectedImageIndex < this._images.Count)
                {
                    return this._images[this.SelectedImageIndex];
                }
                else
                {
                    return null;
                }
            }
        }

        /// <summary>
        /// Gets the current image name -- null if no images are loaded.
        /// </summary>
        private string CurrentImageName
        {
            get
            {
                if (this.SelectedImageIndex >= 0 && this.SelectedImageIndex < this._imageNames.Count)
                {
                    return this._imageNames[this.SelectedImageIndex];
                }
                else
                {
                    return null;
                }
            }
        }

        /// <summary>
        /// Initial Image displayed when no images laoded.
        /// Defaults to null (no initial image).
        /// </summary>
        private Image _initialImage;

        /// <summary>
        /// Gets or sets the initial image displayed when no images are loaded.
        /// </summary>
        public Image InitialImage
        {
            get
            {
                return this._initialImage;
            }
            set
            {
                this._initialImage = value;
                // OnPaint shows InitialImage whenever there is no current image, so a change must
                // repaint.
                this.Invalidate();
            }
        }

        /// <summary>
        /// Gets or sets an image.
        /// </summary>
        public Image Image
        {
            get
            {
                return this.CurrentImage;
            }
            set
            {
                // Setting this replaces all images with one. Setting null leaves a single null
                // entry, which paints as InitialImage.
                this.ClearImages();
                this.AddImage(value);
            }
        }

        /// <summary>
        /// Gets number of images loaded in control.
        /// </summary>
        public int ImageCount
        {
            get
            {
                return _images.Count;
            }
        }

        /// <summary>
        /// Gets a value indicating whether the current image is the first image.
        /// </summary>
        public bool IsShowingFirstImage
        {
            get
            {
                // The index is -1 when the list is empty, so this is false then.
                return this.SelectedImageIndex == 0;
            }
        }

        /// <summary>
        /// Gets a value indicating whether the current image is the last image.
        /// </summary>
        public bool IsShowingLastImage
        {
            get
            {
                // When the list is empty the index and ImageCount - 1 are both -1, so this is true
                // then.
                return this.SelectedImageIndex == this.ImageCount - 1;
            }
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="MultiImageControl"/> class.
        /// </summary>
        public MultiImageControl()
        {
            this._images = new List<Image>();
            this._imageNames = new List<string>();
            this.DoubleBuffered = true;

            // Passing -1 for due time and period creates the timer disarmed. OnMouseEnter arms it
            // as a one-shot.
            this._tooltipTimer = new System.Threading.Timer(this.ToolTipTimer_Callback, null, Timeout.Infinite, Timeout.Infinite);

            this.lblImageNumber = new RoundLabel();
            this.lblImageNumber.Top = this.Bottom - this.lblImageNumber.Height - 2; ;
            // The bottom anchor keeps the counter at the bottom edge when the control is resized.
            this.lblImageNumber.Anchor = AnchorStyles.Bottom;
            this.lblImageNumber.Width = 50;
            // An alpha of 100 out of 255 makes the white partly transparent.
            this.lblImageNumber.BackColor = Color.FromArgb(100, Color.White);
            this.lblImageNumber.Font = new System.Drawing.Font(this.Font.FontFamily, 12, FontStyle.Regular);

            this.btnPreviousImage = new UltraButton();
            this.btnPreviousImage.Text = "<";
            this.btnPreviousImage.Dock = DockStyle.Left;

            this.SetNextPreviousButtonAppearance(this.btnPreviousImage);
            this.btnPreviousImage.Click += this.BtnPreviousImage_Click;

            this.btnNextImage = new UltraButton();
            this.btnNextImage.Dock = DockStyle.Right;
            this.btnNextImage.Text = ">";

            this.SetNextPreviousButtonAppearance(this.btnNextImage);
            this.btnNextImage.Click += this.BtnNextImage_Click;

            this._imageToolTip = new Infragistics.Win.ToolTip(this);
            this._imageToolTip.AutoPopDelay = 0;
            this._imageToolTip.InitialDelay = TOOLTIP_HOVERTIME_MS;

            // Setup context menu for save image as ...
            this.ultraToolbarsManager = new UltraToolbarsManager(this.Container);
            PopupMenuTool popupMenuTool = new PopupMenuTool("popupmenu");
            ButtonTool saveTool = new ButtonTool("saveas");
            saveTool.SharedProps.Caption = "Save image as...";
            this.ultraToolbarsManager.Tools.Add(popupMenuTool);
            this.ultraToolbarsManager.Tools.Add(saveTool);
            popupMenuTool.Tools.AddTool(saveTool.Key);
            // The menu is attached to the whole control, so a right-click anywhere opens it.
            this.ultraToolbarsManager.SetContextMenuUltra(this, popupMenuTool.Key);

            this.ultraToolbarsManager.ToolClick += this.UltraToolbarsManager_ToolClick;
            this.ultraToolbarsManager.BeforeToolDropdown += this.UltraToolbarsManager_BeforeToolDropdown;

            this.Controls.Add(this.btnPreviousImage);
            this.Controls.Add(this.btnNextImage);
            this.Controls.Add(this.lblImageNumber);

            // The label is brought to the front last, so it stays above the buttons where they
            // overlap.
            this.btnPreviousImage.BringToFront();
            this.btnNextImage.BringToFront();
            this.lblImageNumber.BringToFront();

            // With no images loaded, this hides both buttons and the counter.
            this.UpdateLayout();
        }

        /// <summary>
        /// We want to cancel the before popup menu event if we have no image.
        /// </summary>
        /// <param name="sender">Event Sender.</param>
        /// <param name="e">Event Arguments.</param>
        private void UltraToolbarsManager_BeforeToolDropdown(object sender, BeforeToolDropdownEventArgs e)
        {
            // Cancelling here means the save command is never offered without an image, so
            // SaveCurrentImageAs never sees a null CurrentImage.
            if (this.CurrentImage == null)
            {
                e.Cancel = true;
            }
        }

        /// <summary>
        /// Menu Item Button Clicked.
        /// </summary>
        /// <param name="sender">Object Sender.</param>
        /// <param name="e">Event Arguments.</param>
        private void UltraToolbarsManager_ToolClick(object sender, ToolClickEventArgs e)
        {
            // This key must match the ButtonTool key created in the constructor.
            if (e.Tool.Key == "saveas")
            {
                this.SaveCurrentImageAs();
            }
        }

        /// <summary>
        /// Save current image as file.
        /// </summary>
        private void SaveCurrentImageAs()
        {
            using (SaveFileDialog saveFileDialog = new SaveFileDialog())
            {
                saveFileDialog.Filter = "JPEG Files|*.jpg";
                if (!string.IsNullOrEmpty(this.CurrentImageName))
                {
                    saveFileDialog.FileName = this.CurrentImageName;
                }

                if (saveFileDialog.ShowDialog() == DialogResult.OK)
                {
                    try
                    {
                        // need to copy stream
                        using (Bitmap ImageClone = new Bitmap(this.CurrentImage))
                        {
                            // The file is always written as JPEG, whatever extension the user
                            // types.
                            ImageClone.Save(saveFileDialog.FileName, ImageFormat.Jpeg);
                        }
                    }
                    catch (Exception e)
                    {
                        // Save errors such as a locked file or a bad path are shown to the user
                        // instead of being thrown.
                        MessageBox.Show(e.Message, "Error Saving Image");
                    }
                }
            }
        }

        /// <summary>
        /// Previous image button clicked - show prior image in list.
        /// </summary>
        /// <param name="sender">Object Sender.</param>
        /// <param name="e">Event Arguments.</param>
        private void BtnPreviousImage_Click(object sender, EventArgs e)
        {
            // There is no bounds check here. The button is hidden on the first image, which keeps
            // the index in range.
            this.SelectedImageIndex -= 1;
            // The layout is updated after the index changes so the buttons and counter match the
            // new position. Refresh repaints immediately.
            this.UpdateLayout();
            this.Refresh();
        }

        /// <summary>
        /// Next image button clicked - show next image in list.
        /// </summary>
        /// <param name="sender">Object Sender.</param>
        /// <param name="e">Event Arguments.</param>
        private void BtnNextImage_Click(object sender, EventArgs e)
        {
            // The button is hidden on the last image, which keeps the index in range.
            this.SelectedImageIndex += 1;
            this.UpdateLayout();
            this.Refresh();
        }

        /// <summary>
        /// Set button appearance.
        /// </summary>
        /// <param name="btn">Button Instance.</param>
        private void SetNextPreviousButtonAppearance(UltraButton btn)
        {
            btn.UseOsThemes = Infragistics.Win.DefaultableBoolean.False;
            btn.ButtonStyle = Infragistics.Win.UIElementButtonStyle.Borderless;
            btn.Appearance.BackColor = Color.Transparent;
            btn.AcceptsFocus = false;
            btn.HotTrackAppearance.BackColor = Color.Transparent;
            btn.HotTrackAppearance.BorderColor = Color.Transparent;
            btn.PressedAppearance.BackColor = Color.Transparent;
            btn.PressedAppearance.BorderColor = Color.Transparent;
        }

        /// <summary>
        /// Control Resize Event.
        /// </summary>
        /// <param name="e">Event Arguments.</param>
        protected override void OnResize(EventArgs e)
        {
            base.OnResize(e);
            // Each button covers a third of the width, so the outer thirds act as click areas.
            this.btnPreviousImage.Width = this.Width / 3;
            this.btnNextImage.Width = this.Width / 3;

            // This centers the counter, e.g. a 400-pixel width and 50-pixel label give Left 175.
            this.lblImageNumber.Left = (this.Width - this.lblImageNumber.Width) / 2;
        }

        /// <summary>
        /// Mouse Enter - Initiate hover tooltip image.
        /// </summary>
        /// <param name="e">Event Arguments.</param>
        protected override void OnMouseEnter(EventArgs e)
        {
            // The image tip is shown at once. The timer callback only shows it again if it is not
            // already visible.
            base.OnMouseEnter(e);

            // start a timer after 500 ms - watch for cancellations
            this._tooltipTimer.Change(TOOLTIP_HOVERTIME_MS, Timeout.Infinite);

            Image img = this.CurrentImage;
            if (img != null)
            {
                this._imageToolTip.CustomToolTipImage = img;
                this._imageToolTip.Show();
            }
        }

        /// <summary>
        /// Mouse Leave - hide tooltip image.
        /// </summary>
        /// <param name="e">Event Arguments.</param>
        protected override void OnMouseLeave(EventArgs e)
        {
            base.OnMouseLeave(e);
            // Disarming the timer stops a later callback from reopening the tip after the mouse
            // has left.
            this._tooltipTimer.Change(Timeout.Infinite, Timeout.Infinite);
            this._imageToolTip.Hide();
            // This releases the tooltip's reference to the image.
            this._imageToolTip.CustomToolTipImage = null;
        }

        /// <summary>
        /// On mouse hover event.
        /// </summary>
        /// <param name="e">Event Arguments.</param>
        protected override void OnMouseHover(EventArgs e)
        {
            base.OnMouseHover(e);
        }

        /// <summary>
        /// Callback for tooltip timer becoming expired.
        /// </summary>
        /// <param name="state">State object.</param>
        private void ToolTipTimer_Callback(object state)
        {
            // The timer fires on a thread-pool thread. Invoke runs the body on the UI thread,
            // which owns the control and the tooltip.
            if (this.IsDisposed || !this.IsHandleCreated)
            {
                return;
            }

            this.Invoke(new MethodInvoker(() => {
                Image img = this.CurrentImage;
                if (!this._imageToolTip.IsVisible && img != null)
                {
                    this._imageToolTip.CustomToolTipImage = img;
                    this._imageToolTip.Show();
                }
            }));
        }

        /// <summary>
        /// Add image to control.
        /// </summary>
        /// <param name="img">Image to Add.</param>
        public void AddImage(Image img, string name = null)
        {
            // Images and names are parallel lists and must stay the same length, with each name at
            // its image's index.
            this._images.Add(img);
            this._imageNames.Add(name);
            this.UpdateLayout();
            // Only the first image is selected automatically, so adding more images does not move
            // the view.
            if (this._images.Count == 1)
            {
                this.SelectedImageIndex = 0;
            }

            this.Refresh();
        }

        /// <summary>
        /// Clear any existing images.
        /// </summary>
        public void ClearImages()
        {
            this._images.Clear();
            this._imageNames.Clear();
            // -1 means nothing is selected, and CurrentImage returns null for it.
            this.SelectedImageIndex = -1;
            this.UpdateLayout();
            this.Invalidate();
        }

        /// <summary>
        /// Update layout -- show / hide forward / backwards controls.
        /// </summary>
        private void UpdateLayout()
        {
            // With a single image there is nothing to navigate, so the buttons and counter are
            // hidden.
            bool MultiImages = this._images.Count > 1;

            this.btnPreviousImage.Visible = (MultiImages && !this.IsShowingFirstImage);
            this.btnNextImage.Visible = (MultiImages && !this.IsShowingLastImage);
            this.lblImageNumber.Visible = MultiImages;

            if (MultiImages)
            {
                // The counter shows a 1-based position, e.g. index 14 of 20 displays "15 / 20".
                this.lblImageNumber.Text = string.Format("{0} / {1}", this.SelectedImageIndex + 1, this.ImageCount);
            }
        }

        /// <summary>
        /// Paint control event.
        /// </summary>
        /// <param name="e">Event Arguments.</param>
        protected override void OnPaint(PaintEventArgs e)
        {
            Image displayedImage = null;
            if (this.SelectedImageIndex >= 0 && this.SelectedImageIndex < this._images.Count)
            {
                displayedImage = this._images[this.SelectedImageIndex];
            }

            // A null entry or an out-of-range index falls back to InitialImage.
            if (displayedImage == null)
            {
                displayedImage = this.InitialImage;
            }

            if (displayedImage != null)
            {
                // The smaller ratio is used so the whole image fits with its aspect kept. For a
                // 400x300 control and an 800x400 image the ratios are 0.5 and 0.75, so it draws at
                // 400x200 with X 0 and Y 50. Small images are scaled up the same way.
                double scaleX = (double)this.Width / displayedImage.Width;
                double scaleY = (double)this.Height / displayedImage.Height;
                double scale_factor;
                if (scaleX < scaleY)
                {
                    scale_factor = scaleX;
                }
                else
                {
                    scale_factor = scaleY;
                }

                int hgt = Convert.ToInt32(displayedImage.Height * scale_factor);
                int wid = Convert.ToInt32(displayedImage.Width * scale_factor);
                int X = Convert.ToInt32((this.Width - (displayedImage.Width * scale_factor)) / 2);
                int Y = Convert.ToInt32((this.Height - (displayedImage.Height * scale_factor)) / 2);

                e.Graphics.InterpolationMode = InterpolationMode.HighQualityBicubic;
                e.Graphics.SmoothingMode = SmoothingMode.HighQuality;
                e.Graphics.PixelOffsetMode = PixelOffsetMode.HighQuality;
                e.Graphics.CompositingQuality = CompositingQuality.HighQuality;
                e.Graphics.DrawImage(displayedImage, X, Y, wid, hgt);
            }
        }

        /// <summary>
        /// ISupportInitialize interface function.
        /// </summary>
        public void BeginInit()
        {
        }

        /// <summary>
        /// ISupportInitialize interface function.
        /// </summary>
        public void EndInit()
        {
        }

        /// <summary>
        /// Releases the tooltip timer along with the control.
        /// </summary>
        /// <param name="disposing">True when called from Dispose.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                this._tooltipTimer.Dispose();
            }

            base.Dispose(disposing);
        }
    }
}
