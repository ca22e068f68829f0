/*
 * Editor that draws a small image for a property's resource type in its value cell. Images live in
 * a static Hashtable keyed by GrResourcesType. The static constructor loads the Bitmap entry
 * first, and GetImage loads every other type on its first request, storing the Bitmap image when
 * no handle comes back. PaintValue draws only when the painted value equals the property's current
 * value and the descriptor is a DynamicPropertyDescriptor whose resource type is not Null.
 */
using System;
using Dormebex.Interfaces;
using Dormebex.PropertyGrid.Attribut;
using Dormebex.PropertyGrid.Descriptor;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Design;
using System.Security.Permissions;
using System.Windows;
using System.Windows.Forms;

namespace Dormebex.UITypeEditors
    {
    public class Editor_PaintBitmap : UITypeEditor
        {
        /// <summary>
        /// One cache is shared by all editor instances, and entries are never removed.
        /// </summary>
        static Hashtable imgTable;

        /// <summary>
        /// The Bitmap entry must exist before any GetImage call because GetImage uses it as the
        /// fallback. Each GDI handle is released with DeleteObject once an Image has been created
        /// from it.
        /// </summary>
        static Editor_PaintBitmap()
            {
            imgTable = new Hashtable();

            IntPtr image = IntPtr.Zero;
            image = NemAll_GrResources.getGDIBitmap(GrResourcesType.Bitmap, SystemColors.Window);

            imgTable.Add(GrResourcesType.Bitmap, Image.FromHbitmap(image));
            gdi32.DeleteObject(image);
            }

        /// <summary>
        /// Each type is looked up natively only once. For example, a type whose lookup returns a
        /// zero handle gets the Bitmap image stored under its own key, so later calls return that
        /// same fallback without asking again.
        /// </summary>
        private Image GetImage(GrResourcesType typ)
            {
            if (!imgTable.ContainsKey(typ))
                {
                IntPtr image = IntPtr.Zero;
                image = NemAll_GrResources.getGDIBitmap(typ, SystemColors.Window);

                if (image != IntPtr.Zero)
                    {
                    imgTable.Add(typ, Image.FromHbitmap(image));
                    gdi32.DeleteObject(image);
                    }
                else
                    imgTable.Add(typ, imgTable[GrResourcesType.Bitmap]);
                }
            return (Image)imgTable[typ];
            }

        public Editor_PaintBitmap()
            {
            }
        
        [PermissionSetAttribute(SecurityAction.Demand, Name = "FullTrust")]
        public override void PaintValue(PaintValueEventArgs e)
            {
            // The property's current value is read from the instance so it can be compared with
            // the value being painted. e.Context is used without a null check, so this editor
            // needs a context.
            object WPolyLine = e.Context.PropertyDescriptor.GetValue(e.Context.Instance);
            bool Equiv = false;

            // Equiv stays false when either value is null, so nothing is drawn for an unset
            // property.
            if ((e.Value != null) && (WPolyLine != null))
                if (e.Value.Equals(WPolyLine))
                    Equiv = true;

            // Falls Object bereits allokiert wurde wird das ausgewählte Bitmap im Propertygrid angezeigt
            if (Equiv && e.Context.PropertyDescriptor is DynamicPropertyDescriptor)
                {
                GrResourcesType attr = ((DynamicPropertyDescriptor)e.Context.PropertyDescriptor).GrResourceType;

                if (!attr.Equals(GrResourcesType.Null))
                    {
                    int size;
                    Rectangle rect = e.Bounds;
                    // The image is drawn square at the top-left corner of the cell, using the
                    // smaller side. For example, a 20x16 cell gets a 16x16 image.
                    size = Math.Min(rect.Height, e.Bounds.Width);

                    e.Graphics.DrawImage(GetImage(attr), e.Bounds.X, e.Bounds.Y, size, size);
                    }
                }

            // The drawn cell is cut out of the clip region so that later painting on this Graphics
            // does not cover the image.
            e.Graphics.SetClip(e.Bounds, System.Drawing.Drawing2D.CombineMode.Exclude);
            }

        /// <summary>
        /// Gibt einen Wert an, der angibt ob diese {@link System.Drawing.Design.UITypeEditor} Bilder malen
        /// kann.
        /// </summary>
        /// <param name="context">Ein {@link System.ComponentModel.ITypeDescriptorContext}, der den
        /// Kontext enthält</param>
        /// <returns>True wenn Bilder gemalt werden können</returns>
        [PermissionSetAttribute(SecurityAction.Demand, Name = "FullTrust")]
        public override bool GetPaintValueSupported(ITypeDescriptorContext context)
            {
            // Returns true, so the grid calls PaintValue through this editor.
            return true;
            }
        }
    }
