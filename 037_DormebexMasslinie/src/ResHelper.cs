/*
 * Loads bitmaps embedded as manifest resources and serves them by index from four lazily built,
 * process-wide ImageList caches. On its first call, each Get method fills its list from the
 * assembly of the Type passed in, then returns Images[index]. Later calls reuse the cached list
 * and ignore the type argument. The four caches share no state, and nothing resets them.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using Dormebex.Masslinie;

namespace Dormebex.Masslinie
{
	public class ResHelper
	{
		public ResHelper()
		{
		}

		/// <summary>
		/// Each field is null until its matching Get method first runs, then holds its list for the
		/// rest of the process.
		/// </summary>
		private static ImageList SymbolTypImageList		= null;
		private static ImageList PositionImageList		= null;
		private static ImageList PlaceImageList			= null;
		private static ImageList ShowSymbolImageList	= null;

		/// <summary>
		/// The resource is looked up by its full manifest name in the assembly that defines the
		/// given type. GetManifestResourceStream returns null for an unknown name, and building the
		/// Bitmap then throws; that exception leaves this method and stops the caller's list
		/// building.
		/// </summary>
		private static Image LoadImage(Type type, string imageName)
		{
			Bitmap image;
			try
			{
				// retrieve the assembly containing the specified type
				System.Reflection.Assembly thisAssembly= System.Reflection.Assembly.GetAssembly(type);
				
				// open the stream with the embedded resource
				System.IO.Stream manifestResourceStream = thisAssembly.GetManifestResourceStream(imageName);
				
				// create the bitmap based on the stream
				image = new Bitmap(manifestResourceStream);
			}
			catch(Exception e)
			{
				// just re-throw if there is problem with getting
				// the image, because we cant continue the program execution
				throw e;
			}

			return image;
		}
		
		public static Image GetSymbolTypImageList(Type type, int index)
		{
			if	(SymbolTypImageList == null)
			{
				SymbolTypImageList = new ImageList();
				// The add order fixes each index: index 0 is SymbolTyp_A and index 3 is
				// SymbolTyp_D.
				SymbolTypImageList.Images.Add(LoadImage(type, "res.SymbolTyp_A.bmp"));
				SymbolTypImageList.Images.Add(LoadImage(type, "res.SymbolTyp_B.bmp"));
				SymbolTypImageList.Images.Add(LoadImage(type, "res.SymbolTyp_C.bmp"));
				SymbolTypImageList.Images.Add(LoadImage(type, "res.SymbolTyp_D.bmp"));
			}
			
			// An index outside the filled range, such as 4 here, makes the ImageList collection
			// indexer throw.
			return SymbolTypImageList.Images[index];
		}
		
		public static Image GetPositionImageList(Type type, int index)
		{
			if	(PositionImageList == null)
			{
				PositionImageList = new ImageList();
				PositionImageList.Images.Add(LoadImage(type, "res.Down.bmp"));
				PositionImageList.Images.Add(LoadImage(type, "res.Up.bmp"));
				PositionImageList.Images.Add(LoadImage(type, "res.Right.bmp"));
				PositionImageList.Images.Add(LoadImage(type, "res.Left.bmp"));
				PositionImageList.Images.Add(LoadImage(type, "res.LeftDown.bmp"));
				PositionImageList.Images.Add(LoadImage(type, "res.RightDown.bmp"));
				PositionImageList.Images.Add(LoadImage(type, "res.RightUp.bmp"));
				PositionImageList.Images.Add(LoadImage(type, "res.LeftUp.bmp"));
				// The list has nine entries, so valid indexes are 0 to 8; for example, index 4
				// returns LeftDown.bmp and index 8 returns Middle.bmp.
				PositionImageList.Images.Add(LoadImage(type, "res.Middle.bmp"));
			}

			return PositionImageList.Images[index];
		}
		
		public static Image GetPlaceImageList(Type type, int index)
		{
			if	(PlaceImageList == null)
			{
				PlaceImageList = new ImageList();
				PlaceImageList.Images.Add(LoadImage(type, "res.Head.bmp"));
				PlaceImageList.Images.Add(LoadImage(type, "res.Off.bmp"));
				PlaceImageList.Images.Add(LoadImage(type, "res.Tail.bmp"));
			}

			return PlaceImageList.Images[index];
		}

		public static Image GetShowSymbolImageList(Type type, int index)
		{
			if	(ShowSymbolImageList == null)
			{
				ShowSymbolImageList = new ImageList();
				ShowSymbolImageList.Images.Add(LoadImage(type, "res.ShowSymbol_A.bmp"));
				ShowSymbolImageList.Images.Add(LoadImage(type, "res.ShowSymbol_B.bmp"));
				ShowSymbolImageList.Images.Add(LoadImage(type, "res.ShowSymbol_C.bmp"));
				ShowSymbolImageList.Images.Add(LoadImage(type, "res.ShowSymbol_D.bmp"));
				ShowSymbolImageList.Images.Add(LoadImage(type, "res.ShowSymbol_E.bmp"));
				ShowSymbolImageList.Images.Add(LoadImage(type, "res.ShowSymbol_F.bmp"));
			}
			
			return ShowSymbolImageList.Images[index];
		}
	}
}
