/*
 * Loads four bitmaps embedded as manifest resources in the assembly of a given type into one
 * static ImageList on the first request, then hands out images from that list by index.
 */
using System;
using System.Drawing;
using System.IO;
using System.Windows.Forms;
using System.Security;

using System.Reflection;
using System.Resources;

namespace Dormebex.Modelierer
{
  public class ResHelper
  {
    private static ImageList PositionImageList = null;

    private static Image LoadImage(Type type, String imageName)
    {
      Assembly asm = Assembly.GetAssembly(type);
      Stream str;
      Bitmap bitmap;

      // If the resource name is not found, GetManifestResourceStream gives a null stream and
      // building the Bitmap from it throws; the catch passes any exception on to the caller.
      try
      {
        str = asm.GetManifestResourceStream(imageName);
        bitmap = new Bitmap(str);
      }
      catch (Exception e)
      {
        throw e;
      }

      return bitmap;
    }

    public static Image GetPositionImageList(Type type, int index)
    {
      // The list is built only once, so the type passed on later calls is ignored; indices 0 to 3
      // give Front, Right, Behind and Left in the order added.
      if (PositionImageList == null)
      {
        PositionImageList = new ImageList();
        PositionImageList.Images.Add(LoadImage(type, "res.Front.bmp"));
        PositionImageList.Images.Add(LoadImage(type, "res.Right.bmp"));
        PositionImageList.Images.Add(LoadImage(type, "res.Behind.bmp"));
        PositionImageList.Images.Add(LoadImage(type, "res.Left.bmp"));
      }
      return PositionImageList.Images[index];
    }

  }
}
