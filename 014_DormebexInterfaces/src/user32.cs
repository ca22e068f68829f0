using System;
using System.Drawing;
using System.Runtime.InteropServices;


namespace Dormebex.Interfaces
{
  /// <summary>
  ///  Summary description for user32.
  /// </summary>
  public class user32
  {
    
    #region UnsafeNativeMethods

    /// <summary>
    /// Skips the per-call security stack walk for unmanaged code under .NET Framework code access
    /// security.
    /// </summary>
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    internal class UnsafeNativeMethods 
    {
      /// <summary>
      /// CharSet.Auto resolves to the wide entry point on Windows NT, so it must agree with the
      /// LOGFONT CharSet or the buffer size sent in uiParam will not match. SetLastError keeps the
      /// Win32 error readable after a false return.
      /// </summary>
      [ DllImport("user32.dll", CharSet=CharSet.Auto, SetLastError=true)]
      public static extern bool SystemParametersInfo(int uiAction, int uiParam, [In, Out] SafeNativeMethods.LOGFONT pvParam, int fWinIni);
    }
    #endregion


    #region SafeNativeMethods

    /// <summary>
    /// Same per-call security stack-walk suppression as the class above.
    /// </summary>
    [System.Security.SuppressUnmanagedCodeSecurityAttribute]
    internal class SafeNativeMethods 
    {

      #region LOGFONT structure

      /// LOGFONT
      /// The LOGFONT structure defines the attributes of a font.
      /// 
      /// LOGFONT lfHeight; 
      /// Specifies the desired height, in logical units, of the font's character cell or character. 
      /// It can be one of the following values, or a transformed value: One or more logical units.
      /// This height must exceed the minimum size supported by the font, or
      /// the requested font will not be created.
      /// 
      /// LOGFONT lfWidth; 
      /// Specifies the desired width, in logical units, of characters in the font. 
      /// If this value is zero, the aspect ratio of the device is matched against 
      /// the digitized aspect ratio of the available fonts to find the closest 
      /// match, determined by the absolute value of the difference. 
      /// 
      /// LOGFONT lfEscapement;
      /// Specifies the angle, in tenths of degrees, between the base line of a 
      /// character and the x-axis.
      /// 
      /// LOGFONT lfOrientation; 
      /// Specifies the angle, in tenths of degrees, between the base line of
      /// a character and the x-axis. 
      /// 
      /// LONGFONT lfWeight; 
      /// Specifies the weight of the font in the range 0 through 1000. For
      /// example, 400 is normal and 700 is bold. If this value is zero, a default
      /// weight is used. 
      /// 
      /// BYTE lfItalic; 
      /// 
      /// Specifies an italic font if set to TRUE. 
      /// 
      /// BYTE lfUnderline;
      /// Specifies an underlined font if set to TRUE. 
      /// 
      /// BYTE lfStrikeOut;
      /// 
      /// Specifies a strikeout font if set to TRUE. 
      /// 
      /// BYTE lfCharSet;
      /// 
      /// Specifies the character set. The following values are predefined: 
      /// ANSI_CHARSET,DEFAULT_CHARSET, SYMBOL_CHARSET. You can specify other 
      /// character sets using the CHARSETINFO structure. 
      /// 
      /// BYTE lfOutPrecision; 
      /// 
      /// Specifies the desired output precision. The output precision defines
      /// how closely the output must match the requested font's height, width,
      /// character orientation, escapement, pitch, and font type. It can be one of
      /// the following values: OUT_CHARACTER_PRECIS, OUT_DEFAULT_PRECIS,
      /// OUT_DEVICE_PRECIS, OUT_RASTER_PRECIS, OUT_STRING_PRECIS, 
      /// OUT_STROKE_PRECIS, OUT_TT_ONLY_PRECIS, and OUT_TT_PRECIS. 
      /// 
      /// BYTE lfClipPrecis; 
      /// Specifies the desired clipping precision. The clipping precision defines
      /// how to clip characters that are partially outside the clipping region. It
      /// can be one of the following values: CLIP_CHARACTER_PRECIS,
      /// CLIP_DEFAULT_PRECIS, CLIP_EMBEDDED, CLIP_LH_ANGLES, CLIP_MASK,
      /// CLIP_STROKE_PRECIS, and CLIP_TT_PRECIS. To use an embedded read-only
      /// font, applications must specify CLIP_EMBEDDED to turn on font embedding.
      /// 
      /// BYTE lfQuality; 
      /// Specifies the desired output quality. The output quality defines how
      /// carefully the graphics device interface (GDI) must attempt to match the
      /// logical-font attributes to those of an actual physical font. It can be one of
      /// the following values: DEFAULT_QUALITY, DRAFT_QUALITY, and
      /// PROOF_QUALITY.
      /// 
      /// BYTE lfPitchAndFamily; 
      /// Specifies the pitch and family of the font. The two low-order bits specify
      /// the pitch of the font and can be one of the following values: DEFAULT_PITCH,
      /// FIXED_PITCH, VARIABLE_PITCH. The four high-order bits specify the font
      /// family and can be one of the following values: FF_DECORATIVE,
      /// FF_DONTCARE, FF_MODERN, FF_ROMAN, FF_SCRIPT, FF_SWISS. For a
      /// description of these values, see the remarks in this reference topic.
      /// 
      /// TCHAR lfFaceName[LF_FACESIZE]; 
      /// 
      /// Pointer to a null-terminated string that specifies the typeface name of the
      /// font. The length of this string must not exceed 32 TCHARs, including the
      /// terminating NULL. 
      [StructLayout(LayoutKind.Sequential, CharSet=CharSet.Auto)]
      public class LOGFONT
      {
        /// <summary>
        /// The field order and types must match the native LOGFONT exactly, because the layout is
        /// sequential. With Unicode the size is 5 ints (20) + 8 bytes (8) + 32 chars (64) = 92
        /// bytes.
        /// </summary>
        public int     lfHeight;
        public int     lfWidth;
        public int     lfEscapement;
        public int     lfOrientation;
        public int     lfWeight;
        public byte    lfItalic;
        public byte    lfUnderline;
        public byte    lfStrikeOut;
        public byte    lfCharSet;
        public byte    lfOutPrecision;
        public byte    lfClipPrecision;
        public byte    lfQuality;
        public byte    lfPitchAndFamily;

        /// <summary>
        /// This is marshalled as an inline buffer of 32 characters including the terminator, so
        /// face names longer than 31 characters are cut.
        /// </summary>
        [MarshalAs(UnmanagedType.ByValTStr, SizeConst=32)]
        public string  lfFaceName;

        /// <summary>
        /// A parameterless constructor is needed so a blank instance can be handed to
        /// SystemParametersInfo for filling.
        /// </summary>
        public LOGFONT() {}

        /// <summary>
        /// This is a field-by-field copy. The face-name string reference is shared, which is
        /// harmless because strings are immutable.
        /// </summary>
        public LOGFONT(LOGFONT lf)
        {
          lfHeight = lf.lfHeight;
          lfWidth = lf.lfWidth;
          lfEscapement = lf.lfEscapement;
          lfOrientation = lf.lfOrientation;
          lfWeight = lf.lfWeight;
          lfItalic = lf.lfItalic;
          lfUnderline = lf.lfUnderline;
          lfStrikeOut = lf.lfStrikeOut;
          lfCharSet = lf.lfCharSet;
          lfOutPrecision = lf.lfOutPrecision;
          lfClipPrecision = lf.lfClipPrecision;
          lfQuality = lf.lfQuality;
          lfPitchAndFamily = lf.lfPitchAndFamily;
          lfFaceName = lf.lfFaceName;
        }

        public override string ToString()
        {
          return "lfHeight=" + lfHeight + 
            ", lfWidth=" + lfWidth + 
            ", lfEscapement=" + lfEscapement + 
            ", lfOrientation=" + lfOrientation + 
            ", lfWeight=" + lfWeight + 
            ", lfItalic=" + lfItalic + 
            ", lfUnderline=" + lfUnderline + 
            ", lfStrikeOut=" + lfStrikeOut + 
            ", lfCharSet=" + lfCharSet + 
            ", lfOutPrecision=" + lfOutPrecision + 
            ", lfClipPrecision=" + lfClipPrecision + 
            ", lfQuality=" + lfQuality + 
            ", lfPitchAndFamily=" + lfPitchAndFamily + 
            ", lfFaceName=" + lfFaceName; 
        }
      }

    #endregion // LOGFONT structure
    }

    #endregion // SafeNativeMethods

    /// <summary>
    /// Encapsulates access to get certain system fonts maintained by USER32.DLL
    /// </summary>
    public sealed class SystemFonts 
    {
      #region construction

      /// <summary>
      /// No instances; the class only carries static members.
      /// </summary>
      private SystemFonts() {}

      #endregion //construction

      /// <summary>
      /// This is the SystemParametersInfo action code named for the icon-title LOGFONT.
      /// </summary>
      private const int SPI_GETICONTITLELOGFONT = 31;

      /// <summary>
      /// Gets the Font utilized for icon caption.
      /// This may not be the font actually set as the MessageBoxFont.
      /// Consumers of this font should verify it can be instantiated. Various video drivers
      /// may only instantiate select fonts. For instance SNG Vista Aero only supports
      /// THAI_CHARSET, ANSI_CHARSET, and VIETNAMESE_CHARSET.
      /// </summary>
      public static Font IconTitleFont 
      {
        get 
        { 
          // The property stays null if the system call fails or both font constructions throw, so
          // callers must handle null.
          Font retFont = null;
          SafeNativeMethods.LOGFONT logFont;
          logFont = new SafeNativeMethods.LOGFONT();
          // The class is passed with [In, Out], so the marshaller copies the native result back
          // into logFont. Its size goes in uiParam.
          bool found;
          try
          {
            found = UnsafeNativeMethods.SystemParametersInfo(SPI_GETICONTITLELOGFONT, Marshal.SizeOf(logFont), logFont, 0);
          }
          catch (EntryPointNotFoundException)
          {
            // Mono's user32 has no SystemParametersInfo: the system call fails, the font stays null.
            found = false;
          }
          if (found) 
          {
            if (logFont != null) 
            {
              try
              {
                retFont = System.Drawing.Font.FromLogFont(logFont);
              }
              catch ( Exception e) 
              {
                // Some older versions of SYSTEM_PARAMETER_INFO return the height in
                // Points rather than pixels. FromLogFont will throw an exception if applied
                // as lFHeight in pixels. Setup a reasonable default point size.
                try
                {
                  // A negative lfHeight in the GDI convention denotes a character height. The sign
                  // is dropped here, so -12 becomes 12.
                  int lHeightInPoints = Math.Abs(logFont.lfHeight);
                  float lHeight = Convert.ToSingle(lHeightInPoints);
                  // The fallback keeps only the face name, size and character set. Weight, italic
                  // and underline are lost, and the size is interpreted in world units.
                  retFont = new Font(logFont.lfFaceName, lHeight, FontStyle.Regular, GraphicsUnit.World, logFont.lfCharSet);
                }
                catch ( Exception e2 )
                {
                }
              }
            }
          }
          return retFont;
        }
      }
    }
  }
}
