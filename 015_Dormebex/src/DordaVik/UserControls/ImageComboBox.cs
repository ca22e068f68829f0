/*
 * Draws combo box items as an image from an ImageList, optionally followed by text, with
 * ImageTextItem carrying each item's text and image index. The constructor switches the control to
 * fixed-height owner drawing, so OnDrawItem paints every item. It reads an item either directly as
 * an ImageTextItem or, when bRedrawImageSize is set, from the first column of a bound DataRowView.
 * In the default mode the ImageList must be assigned before drawing, because the text offset reads
 * its image size.
 */
using System;
using System.Data;
using System.Drawing;
using System.Windows.Forms;

namespace Dormebex.DordaVik.UserControls
{
    /// <summary>
    /// OwnerDrawn ComboBox that can display text with images like VS.NET's PropertyGrid.
    /// Note: Image height should be same as combo box drop down size.
    /// </summary>
    public class ImageComboBox : ComboBox
    {
        private ImageList images;
        /// <summary>
        /// Selects the drawing path: true reads DataRowView items and draws only the scaled image,
        /// with no text; false draws an image plus text.
        /// </summary>
        public bool bRedrawImageSize = false;

        public ImageComboBox()
        {
            // Owner drawing makes the control call OnDrawItem for each item, all at one item
            // height.
            DrawMode = DrawMode.OwnerDrawFixed;
        }

        /// <summary>
        /// The ImageList that contains our item images.
        /// </summary>
        public ImageList ImageList
        {
            get
            {
                return images;
            }
            set
            {
                images = value;
            }
        }

        protected override void OnDrawItem(DrawItemEventArgs e)
        {
            // Background and focus are painted first so the image and text are drawn over them.
            e.DrawBackground();
            e.DrawFocusRectangle();
            // An index of -1 means there is no item to draw, so only the background is painted.
            if (e.Index != -1)
            {
                Rectangle rectBounds = e.Bounds;
                string itemName = Items[e.Index].ToString();
                int imageIndex = -1;

                if (bRedrawImageSize)
                {
                    if (Items[e.Index] is DataRowView)
                    {
                        DataRowView rowView = (DataRowView)Items[e.Index];
                        // Column 0 of the row must hold an ImageTextItem, or this cast throws.
                        imageIndex = ((ImageTextItem)rowView[0]).ImageIndex;
                    }
                    if (imageIndex != -1)
                    {
                        ImageList.Draw(e.Graphics,
                                       rectBounds.Left,
                                       rectBounds.Top,
                                       ImageList.ImageSize.Width,
                                       ImageList.ImageSize.Height,
                                       imageIndex);
                    }
                }
                else
                {
                    if (Items[e.Index] is ImageTextItem)
                    {
                        itemName = ((ImageTextItem)Items[e.Index]).Text;
                        imageIndex = ((ImageTextItem)Items[e.Index]).ImageIndex;
                    }
                    if (imageIndex != -1)
                    {
                        images.Draw(e.Graphics,
                                   rectBounds.Left,
                                   rectBounds.Top,
                                   imageIndex);
                    }
                    // Text always starts one image width to the right, even without an image: with
                    // a left bound of 0 and 16-pixel images, text begins at x=16, so plain items
                    // line up with imaged ones.
                    e.Graphics.DrawString(itemName,
                        e.Font,
                        new SolidBrush(e.ForeColor),
                        rectBounds.Left + images.ImageSize.Width,
                        rectBounds.Top);
                }
            }

            // The base call raises the DrawItem event for any handlers.
            base.OnDrawItem(e);
        }
    }

    public class ImageTextItem
    {
        private string text;
        private int image;

        public ImageTextItem()
            : this(string.Empty)
        {
        }

        public ImageTextItem(string itemName)
            : this(itemName, -1) //default image index.
        {
        }

        public ImageTextItem(string itemName, int imageIndex)
        {
            text = itemName;
            image = imageIndex;
        }

        public string Text
        {
            get
            {
                return text;
            }
            set
            {
                text = value;
            }
        }

        public int ImageIndex
        {
            get
            {
                return image;
            }
            set
            {
                image = value;
            }
        }

        /// <summary>
        /// Display the Text.
        /// </summary>
        public override string ToString()
        {
            return text;
        }
    }   
}
