/*
 * Manages named WinForms ImageLists: ImageListMenuList keeps ImageMenu objects in insertion order
 * and finds them by ImageListName, and each ImageMenu wraps one ImageList whose image size can be
 * set when it is constructed. A missing name or an out-of-range image position comes back as null
 * rather than as an exception.
 */
using System;
using System.Windows.Forms;
using System.Collections;
using System.Drawing;

namespace Dormebex.BeltaNo.ImageListMenu
{
	//-------------------------------------------------------
	public class ImageListMenuList
	{
		private ArrayList imagemenulist;    // list of ImageList

		//-------------------------------------------------------
		public ImageListMenuList()
		{
			this.imagemenulist = new ArrayList();
		}

		//-------------------------------------------------------
		// add new image list
		public void NeueImageList(ImageMenu imm)
		{
			this.imagemenulist.Add(imm);
		}

		//-------------------------------------------------------
		public int AnzahlImageList()
		{
			return this.imagemenulist.Count;
		}

		//-------------------------------------------------------
		public int SuchenImageListIndex(string name)
		{
			// The first exact match of ImageListName wins; -1 means no list has that name.
			for (int i = 0; i < this.imagemenulist.Count; i++)
			{
				ImageMenu ml = (ImageMenu)this.imagemenulist[i];
				if (ml.ImageListName == name)
					return i;
			}
			return -1;
		}

		//-------------------------------------------------------
		//-------------------------------------------------------
		public object this[int ind]
		{
			get
			{
				return this.imagemenulist[ind];
			}
		}
		//-------------------------------------------------------
		public object this[string ilname]
		{
			get
			{
				// A missing name returns null here, so callers must check the result before
				// casting it to ImageMenu.
				int index = this.SuchenImageListIndex(ilname);
				if (index < 0)
					return null;
				else
					return this[index];
			}
		}
		//-------------------------------------------------------
	} // ending class ImageListMenuList
	//-------------------------------------------------------

	//-------------------------------------------------------
	public class ImageMenu
	{
		private string imageListName;
		private ImageList imageListFeld;

		//-------------------------------------------------------
		// constructor 
		public ImageMenu(string name, int breite, int hoehe)
		{
			this.imageListName = name;
			this.imageListFeld = new ImageList();
			// Only a positive width and a positive height together change ImageSize; zero or a
			// negative value in either keeps the ImageList default size.
			if ((breite > 0) && (hoehe > 0))
				this.imageListFeld.ImageSize = new Size(breite, hoehe);
		}

		//-------------------------------------------------------
		// Name
		public string ImageListName
		{
			get{ return this.imageListName; }
			set{ this.imageListName = value; }
		}
		//-------------------------------------------------------
		// Imagefeld
		public ImageList ImageListFeld
		{
			// ImageMenu has no method for adding images, so images go into this ImageList
			// directly.
			get{ return this.imageListFeld; }
		}
		//-------------------------------------------------------
		public Image GetnImageList(int i)   
		{
			// Bounds-checks against the current image count and returns null outside 0..Count-1
			// instead of letting the image collection throw.
			if ((i >= (this.imageListFeld.Images.Count)) || (i < 0))
				return null;
			else
				return this.imageListFeld.Images[i];
		}
		//-------------------------------------------------------
		public int AnzahlImage()
		{
			return this.imageListFeld.Images.Count;
		}
		//-------------------------------------------------------
	} // ending class ImageMenu
} // ending namespace ImageListMenu
