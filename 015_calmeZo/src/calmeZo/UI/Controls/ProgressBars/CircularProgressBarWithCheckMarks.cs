/*
 * Extends CircularProgressBar.CircularProgressBar so that, once work ends, a check mark or red
 * error icon can be shown over the ring. Two settings drive it: Status chooses between the ring
 * alone and an icon, and ImageSize chooses the icon resolution and the fixed control size. Both
 * setters store the new value and then call the private Update, which shows or hides the picture
 * box and picks the bitmap from Resources. The ImageSize setter calls UpdateSize before Update.
 */
using System.Drawing;
using System.Windows.Forms;
using CircularProgressBar;
using calmeZo.UI.Controls.Designers;
using calmeZo.UI.Controls.Modules;
using calmeZo.UI.Controls.Properties;

namespace calmeZo.UI.Controls.ProgressBars
{
    [global::System.ComponentModel.LicenseProviderAttribute(typeof(Licensing2.LicenseGuard))]
    [global::System.ComponentModel.Designer(typeof(CircularProgressBarDesigner))]
    public sealed class CircularProgressBarWithCheckMarks : CircularProgressBar.CircularProgressBar
    {
        /// <summary>
        /// Control sizes paired with each ImageSize value: Px20 gives a 24x24 control and Px16
        /// gives 21x21. That leaves 4 or 5 pixels around the 20 or 16 pixel icon.
        /// </summary>
        private static readonly Size CircularProgressBarSizePx20 = new Size(24,24);
        private static readonly Size CircularProgressBarSizePx16 = new Size(21,21);

        private static readonly Point PictureBoxLocationPx16 = new Point(3,3);
        
        /// <summary>
        /// A child control that fills the bar. It is created once, and afterwards only its Visible
        /// and Image change.
        /// </summary>
        private readonly PictureBox _pictureBox;
        private CircularProgressBarStatus _status;
        private ImageSize _imageSize;

        static CircularProgressBarWithCheckMarks()
        {
            global::System.ComponentModel.LicenseManager.Validate(typeof(CircularProgressBarWithCheckMarks));
        }

        /// <summary>
        /// The icon of a finished state shows in a picture box over the ring, centred in it.
        /// </summary>
        public CircularProgressBarWithCheckMarks()
        {
            _pictureBox = new PictureBox
            {
                Dock = DockStyle.Fill,
                SizeMode = PictureBoxSizeMode.CenterImage,
                BackColor = Color.Transparent,
                Visible = false
            };
            Controls.Add(_pictureBox);
            // Assigning through the property rather than the field runs UpdateSize and Update, so
            // the size and picture box state are set before the control is first shown.
            ImageSize = ImageSize.Px20;
        }

        public CircularProgressBarStatus Status
        {
            get => _status;
            set
            {
                _status = value;
                // Inside this class, Update() resolves to the private method below, which hides
                // Control.Update. The base repaint method is not called here.
                Update();
            }
        }

       
        public ImageSize ImageSize
        {
            get => _imageSize;
            set
            {
                _imageSize = value;
                
                // There is no equality check, so assigning the same value again still reapplies
                // the size and the image.
                UpdateSize();
                Update();
            }
        }

        private void UpdateSize()
        {
            switch (ImageSize)
            {
                case ImageSize.Px20:
                {
                    // Giving MaximumSize and MinimumSize the same value pins the size, so any
                    // later resize is clamped back. An ImageSize value other than Px20 or Px16
                    // leaves the size untouched.
                    MaximumSize = CircularProgressBarSizePx20;
                    MinimumSize = CircularProgressBarSizePx20;
                    Size = CircularProgressBarSizePx20;
                    break;
                }

                case ImageSize.Px16:
                {
                    MaximumSize = CircularProgressBarSizePx16;
                    MinimumSize = CircularProgressBarSizePx16;
                    Size = CircularProgressBarSizePx16;
                    break;
                }
            }
        }

        private void Update()
        {
            // InProgress hides the picture box but leaves its last image assigned. A later Success or
            // Fail replaces that image.
            _pictureBox.Visible = Status != CircularProgressBarStatus.InProgress;

            if (Status == CircularProgressBarStatus.InProgress)
                return;

            // Only Success and Fail assign an image. Any other status that is not InProgress keeps
            // the picture box visible with its previous image, or none. For example, Status = Fail
            // with ImageSize = Px16 shows error_red_16x16 on a 21x21 control.
            switch (ImageSize)
            {
                case ImageSize.Px20:
                {
                    switch (Status)
                    {
                        case CircularProgressBarStatus.Success:
                        {
                            _pictureBox.Image = Resources.checkmark_20x20;
                            break;
                        }

                        case CircularProgressBarStatus.Fail:
                        {
                            _pictureBox.Image = Resources.error_red_20x20;
                            break;
                        }
                    }

                    break;
                }

                case ImageSize.Px16:
                {
                    switch (Status)
                    {
                        case CircularProgressBarStatus.Success:
                        {
                            _pictureBox.Image = Resources.checkmark_16x16;
                            break;
                        }

                        case CircularProgressBarStatus.Fail:
                        {
                            _pictureBox.Image = Resources.error_red_16x16;
                            break;
                        }
                    }

                    break;
                }
            }
        }
    }
}
